Partial Public Class ClsKousin

    ''' <summary>
    ''' Recalculates subtotals, yearly totals and rates for year gﾈﾝﾄﾞ in prefecture gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.
    ''' With gikbn1 = 0 only insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is processed, and with 1 every insurer in the
    ''' prefecture whose 保険者マスタ.SEL is 1. Any other value matches no row. Returns True after the
    ''' loop, even when nothing matched, and any failure is rethrown rather than returned as False.
    ''' </summary>
    Public Function 基022F1更(ByVal gikbn1 As Integer) As Boolean
        ' dr starts as Nothing outside the Try so the Finally block can test it. If ExecuteSql2
        ' throws, dr is never assigned and the Finally skips Dispose.
        Dim dr As Odbc.OdbcDataReader = Nothing
        基022F1更 = False
        ' Each selected column gets an alias prefixed with its table (tb1_, tb2_, tb3_) because
        ' the tables share PKSEQ and the key columns. The loop reads columns only by these
        ' aliases, so an alias changed here must also be changed in the matching dr(...) lookup.
        Dim strsql As String = "select "
        ' The PKSEQ of each of the three joined rows is kept so that each UPDATE in the loop can
        ' address its own table's row by key.
        strsql += " tb1.PKSEQ as tb1_PKSEQ"
        strsql += ",tb2.PKSEQ as tb2_PKSEQ"
        strsql += ",tb3.PKSEQ as tb3_PKSEQ"
        ' Year, prefecture and insurer are read from tb1 only. The join conditions make tb2 and
        ' tb3 hold the same values, and the loop uses them to filter every lookup into 様式22HF2,
        ' 様式22HF2N and 算定省令.
        strsql += ",tb1.年度 as tb1_年度"
        strsql += ",tb1.都道府県番号 as tb1_都道府県番号"
        strsql += ",tb1.保険者番号 as tb1_保険者番号"
        strsql += ",tb1.H01001 as tb1_H01001"
        strsql += ",tb1.H01002 as tb1_H01002"
        strsql += ",tb1.H01003 as tb1_H01003"
        strsql += ",tb1.H01004 as tb1_H01004"
        strsql += ",tb1.H01101 as tb1_H01101"
        strsql += ",tb1.H01102 as tb1_H01102"
        strsql += ",tb1.H01103 as tb1_H01103"
        strsql += ",tb1.H01104 as tb1_H01104"
        strsql += ",tb1.H01201 as tb1_H01201"
        strsql += ",tb1.H01202 as tb1_H01202"
        strsql += ",tb1.H01203 as tb1_H01203"
        strsql += ",tb1.H01204 as tb1_H01204"
        strsql += ",tb1.H01301 as tb1_H01301"
        strsql += ",tb1.H01302 as tb1_H01302"
        strsql += ",tb1.H01303 as tb1_H01303"
        strsql += ",tb1.H01304 as tb1_H01304"
        strsql += ",tb1.H01401 as tb1_H01401"
        strsql += ",tb1.H01402 as tb1_H01402"
        strsql += ",tb1.H01403 as tb1_H01403"
        strsql += ",tb1.H01404 as tb1_H01404"
        strsql += ",tb1.H01501 as tb1_H01501"
        strsql += ",tb1.H01502 as tb1_H01502"
        strsql += ",tb1.H01503 as tb1_H01503"
        strsql += ",tb1.H01504 as tb1_H01504"
        strsql += ",tb1.H01601 as tb1_H01601"
        strsql += ",tb1.H01602 as tb1_H01602"
        strsql += ",tb1.H01603 as tb1_H01603"
        strsql += ",tb1.H01604 as tb1_H01604"
        strsql += ",tb1.H01701 as tb1_H01701"
        strsql += ",tb1.H01702 as tb1_H01702"
        strsql += ",tb1.H01703 as tb1_H01703"
        strsql += ",tb1.H01704 as tb1_H01704"
        strsql += ",tb1.H01801 as tb1_H01801"
        strsql += ",tb1.H01802 as tb1_H01802"
        strsql += ",tb1.H01803 as tb1_H01803"
        strsql += ",tb1.H01804 as tb1_H01804"
        strsql += ",tb1.H01901 as tb1_H01901"
        strsql += ",tb1.H01902 as tb1_H01902"
        strsql += ",tb1.H01903 as tb1_H01903"
        strsql += ",tb1.H01904 as tb1_H01904"
        strsql += ",tb1.H02001 as tb1_H02001"
        strsql += ",tb1.H02002 as tb1_H02002"
        strsql += ",tb1.H02003 as tb1_H02003"
        strsql += ",tb1.H02004 as tb1_H02004"
        strsql += ",tb1.H02201 as tb1_H02201"
        strsql += ",tb1.H02202 as tb1_H02202"
        strsql += ",tb1.H02203 as tb1_H02203"
        strsql += ",tb1.H02204 as tb1_H02204"
        strsql += ",tb1.H04101 as tb1_H04101"
        strsql += ",tb1.H04102 as tb1_H04102"
        strsql += ",tb1.H04103 as tb1_H04103"
        strsql += ",tb1.H04104 as tb1_H04104"
        strsql += ",tb1.H011I as tb1_H011I"
        strsql += ",tb1.H012I as tb1_H012I"
        strsql += ",tb1.H013I as tb1_H013I"
        strsql += ",tb1.H014I as tb1_H014I"
        strsql += ",tb1.H015I as tb1_H015I"
        strsql += ",tb1.H016I as tb1_H016I"
        strsql += ",tb1.H017I as tb1_H017I"
        strsql += ",tb1.H018I as tb1_H018I"
        strsql += ",tb1.H019I as tb1_H019I"
        strsql += ",tb1.H020I as tb1_H020I"
        strsql += ",tb1.H022I as tb1_H022I"
        ' 省令8条 is overwritten in the update with the 基盤 value that 算定省令 holds for the same year
        ' and keys.
        strsql += ",tb1.省令8条 as tb1_省令8条"
        strsql += ",tb2.H02301 as tb2_H02301"
        strsql += ",tb2.H02302 as tb2_H02302"
        strsql += ",tb2.H02303 as tb2_H02303"
        strsql += ",tb2.H02304 as tb2_H02304"
        strsql += ",tb2.H02401 as tb2_H02401"
        strsql += ",tb2.H02402 as tb2_H02402"
        strsql += ",tb2.H02403 as tb2_H02403"
        strsql += ",tb2.H02404 as tb2_H02404"
        strsql += ",tb2.H02501 as tb2_H02501"
        strsql += ",tb2.H02502 as tb2_H02502"
        strsql += ",tb2.H02503 as tb2_H02503"
        strsql += ",tb2.H02504 as tb2_H02504"
        strsql += ",tb2.H02601 as tb2_H02601"
        strsql += ",tb2.H02602 as tb2_H02602"
        strsql += ",tb2.H02603 as tb2_H02603"
        strsql += ",tb2.H02604 as tb2_H02604"
        strsql += ",tb2.H05301 as tb2_H05301"
        strsql += ",tb2.H05302 as tb2_H05302"
        strsql += ",tb2.H05303 as tb2_H05303"
        strsql += ",tb2.H05304 as tb2_H05304"
        strsql += ",tb2.H05401 as tb2_H05401"
        strsql += ",tb2.H05402 as tb2_H05402"
        strsql += ",tb2.H05403 as tb2_H05403"
        strsql += ",tb2.H05404 as tb2_H05404"
        strsql += ",tb2.H05501 as tb2_H05501"
        strsql += ",tb2.H05502 as tb2_H05502"
        strsql += ",tb2.H05503 as tb2_H05503"
        strsql += ",tb2.H05504 as tb2_H05504"
        strsql += ",tb2.H05601 as tb2_H05601"
        strsql += ",tb2.H05602 as tb2_H05602"
        strsql += ",tb2.H05603 as tb2_H05603"
        strsql += ",tb2.H05604 as tb2_H05604"
        strsql += ",tb2.H05701 as tb2_H05701"
        strsql += ",tb2.H05702 as tb2_H05702"
        strsql += ",tb2.H05703 as tb2_H05703"
        strsql += ",tb2.H05704 as tb2_H05704"
        strsql += ",tb2.H05801 as tb2_H05801"
        strsql += ",tb2.H05802 as tb2_H05802"
        strsql += ",tb2.H05803 as tb2_H05803"
        strsql += ",tb2.H05804 as tb2_H05804"
        strsql += ",tb2.H05901 as tb2_H05901"
        strsql += ",tb2.H05902 as tb2_H05902"
        strsql += ",tb2.H05903 as tb2_H05903"
        strsql += ",tb2.H05904 as tb2_H05904"
        strsql += ",tb2.H06001 as tb2_H06001"
        strsql += ",tb2.H06002 as tb2_H06002"
        strsql += ",tb2.H06003 as tb2_H06003"
        strsql += ",tb2.H06004 as tb2_H06004"
        strsql += ",tb2.H06301 as tb2_H06301"
        strsql += ",tb2.H06302 as tb2_H06302"
        strsql += ",tb2.H06303 as tb2_H06303"
        strsql += ",tb2.H06304 as tb2_H06304"
        strsql += ",tb2.H06401 as tb2_H06401"
        strsql += ",tb2.H06402 as tb2_H06402"
        strsql += ",tb2.H06403 as tb2_H06403"
        strsql += ",tb2.H06404 as tb2_H06404"
        strsql += ",tb2.H06501 as tb2_H06501"
        strsql += ",tb2.H06502 as tb2_H06502"
        strsql += ",tb2.H06503 as tb2_H06503"
        strsql += ",tb2.H06504 as tb2_H06504"
        strsql += ",tb2.H06601 as tb2_H06601"
        strsql += ",tb2.H06602 as tb2_H06602"
        strsql += ",tb2.H06603 as tb2_H06603"
        strsql += ",tb2.H06604 as tb2_H06604"
        strsql += ",tb2.H023I as tb2_H023I"
        strsql += ",tb2.H024I as tb2_H024I"
        strsql += ",tb2.H025I as tb2_H025I"
        strsql += ",tb2.H026I as tb2_H026I"
        strsql += ",tb2.H053I as tb2_H053I"
        strsql += ",tb2.H054I as tb2_H054I"
        strsql += ",tb2.H055I as tb2_H055I"
        strsql += ",tb2.H056I as tb2_H056I"
        strsql += ",tb2.H057I as tb2_H057I"
        strsql += ",tb2.H058I as tb2_H058I"
        strsql += ",tb2.H059I as tb2_H059I"
        strsql += ",tb2.H060I as tb2_H060I"
        strsql += ",tb2.H063I as tb2_H063I"
        strsql += ",tb2.H064I as tb2_H064I"
        strsql += ",tb2.H065I as tb2_H065I"
        strsql += ",tb2.H066I as tb2_H066I"
        strsql += ",tb3.H09301 as tb3_H09301"
        strsql += ",tb3.H09302 as tb3_H09302"
        strsql += ",tb3.H09303 as tb3_H09303"
        strsql += ",tb3.H09304 as tb3_H09304"
        strsql += ",tb3.H09401 as tb3_H09401"
        strsql += ",tb3.H09402 as tb3_H09402"
        strsql += ",tb3.H09403 as tb3_H09403"
        strsql += ",tb3.H09404 as tb3_H09404"
        strsql += ",tb3.H09501 as tb3_H09501"
        strsql += ",tb3.H09502 as tb3_H09502"
        strsql += ",tb3.H09503 as tb3_H09503"
        strsql += ",tb3.H09504 as tb3_H09504"
        strsql += ",tb3.H09601 as tb3_H09601"
        strsql += ",tb3.H09602 as tb3_H09602"
        strsql += ",tb3.H09603 as tb3_H09603"
        strsql += ",tb3.H09604 as tb3_H09604"
        strsql += ",tb3.H11301 as tb3_H11301"
        strsql += ",tb3.H11302 as tb3_H11302"
        strsql += ",tb3.H11303 as tb3_H11303"
        strsql += ",tb3.H11304 as tb3_H11304"
        strsql += ",tb3.H11401 as tb3_H11401"
        strsql += ",tb3.H11402 as tb3_H11402"
        strsql += ",tb3.H11403 as tb3_H11403"
        strsql += ",tb3.H11404 as tb3_H11404"
        strsql += ",tb3.H11501 as tb3_H11501"
        strsql += ",tb3.H11502 as tb3_H11502"
        strsql += ",tb3.H11503 as tb3_H11503"
        strsql += ",tb3.H11504 as tb3_H11504"
        strsql += ",tb3.H11601 as tb3_H11601"
        strsql += ",tb3.H11602 as tb3_H11602"
        strsql += ",tb3.H11603 as tb3_H11603"
        strsql += ",tb3.H11604 as tb3_H11604"
        strsql += ",tb3.H093I as tb3_H093I"
        strsql += ",tb3.H094I as tb3_H094I"
        strsql += ",tb3.H095I as tb3_H095I"
        strsql += ",tb3.H096I as tb3_H096I"
        strsql += ",tb3.H113I as tb3_H113I"
        strsql += ",tb3.H114I as tb3_H114I"
        strsql += ",tb3.H115I as tb3_H115I"
        strsql += ",tb3.H116I as tb3_H116I"
        ' tb1 drives the query. The WHERE clause filters only tb1 columns, and the join conditions
        ' carry those filters over to tb2 and tb3.
        strsql += " from 様式22HF1 as tb1"
        ' Inner joins on year, prefecture and insurer mean an insurer is recalculated only when
        ' 様式22HF1, 様式22HF12 and 様式22HF13 all hold its row. If any one of them is missing, none of
        ' the three is touched.
        strsql += " inner join 様式22HF12 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' If 様式22HF12 or 様式22HF13 holds more than one row for a key, the join returns one row per
        ' combination and the loop processes each one. One tb1 row can then be updated more than
        ' once in a single run.
        strsql += " inner join 様式22HF13 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' Only 年度 is quoted, with single quotes doubled. 都道府県番号 and 保険者番号 go in as bare numbers.
        strsql += "  where tb1.年度 =  '" & Replace(gﾈﾝﾄﾞ, "'", "''") & "'"
        ' gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ are not parameters, so they must hold the wanted
        ' values before this method is called. gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is spliced in even when gikbn1 is 1,
        ' where its value filters nothing.
        strsql += "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' This parenthesis, closed after the second branch, groups the two OR'd branches so the
        ' year and prefecture conditions apply to both. Without it, the OR would let the second
        ' branch match insurers of any year and prefecture.
        strsql += "  and  ("
        ' gikbn1 is compared inside the SQL, so both selection modes share one query and the
        ' branch that does not apply evaluates false.
        strsql += "( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")  or  "
        ' The subquery must yield at most one row per TCD and HCD. An insurer absent from 保険者マスタ
        ' gives NULL, which never equals 1, so it is skipped.
        strsql += "( " & gikbn1.ToString & "= 1  and   (select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)"
        strsql += ") "
        ' Nothing in this method opens or rolls back a transaction. If a later statement throws,
        ' updates already sent for earlier rows, or for part of the current row, are not undone
        ' here.
        Try
            ' The reader stays open for the whole loop while db.ExecuteSql sends the three UPDATEs
            ' for each row.
            dr = db.ExecuteSql2(strsql)
            ' If ExecuteSql2 returned Nothing, this test throws NullReferenceException, which the
            ' Catch wraps like any other failure.
            If dr.HasRows = True Then

                ' Each Read yields one joined row, that is one insurer. All reads, lookups and the
                ' three updates for that insurer finish before the next Read.
                While dr.Read()
                    ' Every column below is cast straight to Date or Decimal, so a NULL in any of
                    ' them raises an exception that ends the run at this insurer.
                    Dim w1_年度 As Date = dr("tb1_年度")
                    ' These three key values are spliced into every Refer and Refer2 filter below,
                    ' so all lookups for this insurer use the keys of the joined row. In mode 1
                    ' the insurer number therefore differs from row to row.
                    Dim w1_都道府県番号 As Decimal = dr("tb1_都道府県番号")
                    Dim w1_保険者番号 As Decimal = dr("tb1_保険者番号")
                    ' Rows 011 and 012 are read only to build the H011I and H012I totals in the
                    ' update.
                    Dim w1_H01101 As Decimal = dr("tb1_H01101")
                    Dim w1_H01102 As Decimal = dr("tb1_H01102")
                    Dim w1_H01103 As Decimal = dr("tb1_H01103")
                    Dim w1_H01104 As Decimal = dr("tb1_H01104")
                    Dim w1_H01201 As Decimal = dr("tb1_H01201")
                    Dim w1_H01202 As Decimal = dr("tb1_H01202")
                    Dim w1_H01203 As Decimal = dr("tb1_H01203")
                    Dim w1_H01204 As Decimal = dr("tb1_H01204")
                    Dim w1_H01301 As Decimal = dr("tb1_H01301")
                    Dim w1_H01302 As Decimal = dr("tb1_H01302")
                    Dim w1_H01303 As Decimal = dr("tb1_H01303")
                    Dim w1_H01304 As Decimal = dr("tb1_H01304")
                    Dim w1_H01401 As Decimal = dr("tb1_H01401")
                    Dim w1_H01402 As Decimal = dr("tb1_H01402")
                    Dim w1_H01403 As Decimal = dr("tb1_H01403")
                    Dim w1_H01404 As Decimal = dr("tb1_H01404")
                    Dim w1_H01501 As Decimal = dr("tb1_H01501")
                    Dim w1_H01502 As Decimal = dr("tb1_H01502")
                    Dim w1_H01503 As Decimal = dr("tb1_H01503")
                    Dim w1_H01504 As Decimal = dr("tb1_H01504")
                    ' Subtotal 016 is 013+014+015 for each of the four columns, and 011 and 012
                    ' are not part of it. For example, 10, 20 and 30 in H01301, H01401 and H01501
                    ' give H01601 = 60.
                    Dim gw1_01601 As Decimal = w1_H01301 + w1_H01401 + w1_H01501
                    Dim gw1_01602 As Decimal = w1_H01302 + w1_H01402 + w1_H01502
                    Dim gw1_01603 As Decimal = w1_H01303 + w1_H01403 + w1_H01503
                    Dim gw1_01604 As Decimal = w1_H01304 + w1_H01404 + w1_H01504
                    ' tb2 rows 023 to 025, which build subtotal 026.
                    Dim w2_H02301 As Decimal = dr("tb2_H02301")
                    Dim w2_H02302 As Decimal = dr("tb2_H02302")
                    Dim w2_H02303 As Decimal = dr("tb2_H02303")
                    Dim w2_H02304 As Decimal = dr("tb2_H02304")
                    Dim w2_H02401 As Decimal = dr("tb2_H02401")
                    Dim w2_H02402 As Decimal = dr("tb2_H02402")
                    Dim w2_H02403 As Decimal = dr("tb2_H02403")
                    Dim w2_H02404 As Decimal = dr("tb2_H02404")
                    Dim w2_H02501 As Decimal = dr("tb2_H02501")
                    Dim w2_H02502 As Decimal = dr("tb2_H02502")
                    Dim w2_H02503 As Decimal = dr("tb2_H02503")
                    Dim w2_H02504 As Decimal = dr("tb2_H02504")
                    ' Same three-row subtotal, here 026 = 023+024+025. The 020, 056, 066, 096 and
                    ' 116 subtotals follow the same pattern.
                    Dim gw2_02601 As Decimal = w2_H02301 + w2_H02401 + w2_H02501
                    Dim gw2_02602 As Decimal = w2_H02302 + w2_H02402 + w2_H02502
                    Dim gw2_02603 As Decimal = w2_H02303 + w2_H02403 + w2_H02503
                    Dim gw2_02604 As Decimal = w2_H02304 + w2_H02404 + w2_H02504
                    ' tb3 rows 093 to 095 build subtotal 096 with the same three-row sum. That
                    ' subtotal is written only to 様式22HF13.
                    Dim w3_H09301 As Decimal = dr("tb3_H09301")
                    Dim w3_H09302 As Decimal = dr("tb3_H09302")
                    Dim w3_H09303 As Decimal = dr("tb3_H09303")
                    Dim w3_H09304 As Decimal = dr("tb3_H09304")
                    Dim w3_H09401 As Decimal = dr("tb3_H09401")
                    Dim w3_H09402 As Decimal = dr("tb3_H09402")
                    Dim w3_H09403 As Decimal = dr("tb3_H09403")
                    Dim w3_H09404 As Decimal = dr("tb3_H09404")
                    Dim w3_H09501 As Decimal = dr("tb3_H09501")
                    Dim w3_H09502 As Decimal = dr("tb3_H09502")
                    Dim w3_H09503 As Decimal = dr("tb3_H09503")
                    Dim w3_H09504 As Decimal = dr("tb3_H09504")
                    Dim gw3_09601 As Decimal = w3_H09301 + w3_H09401 + w3_H09501
                    Dim gw3_09602 As Decimal = w3_H09302 + w3_H09402 + w3_H09502
                    Dim gw3_09603 As Decimal = w3_H09303 + w3_H09403 + w3_H09503
                    Dim gw3_09604 As Decimal = w3_H09304 + w3_H09404 + w3_H09504
                    ' These are rows 017 to 019 of tb1, read by alias after the tb2 and tb3
                    ' blocks. Their subtotal 020 is written back to 様式22HF1 together with 016.
                    Dim w1_H01701 As Decimal = dr("tb1_H01701")
                    Dim w1_H01702 As Decimal = dr("tb1_H01702")
                    Dim w1_H01703 As Decimal = dr("tb1_H01703")
                    Dim w1_H01704 As Decimal = dr("tb1_H01704")
                    Dim w1_H01801 As Decimal = dr("tb1_H01801")
                    Dim w1_H01802 As Decimal = dr("tb1_H01802")
                    Dim w1_H01803 As Decimal = dr("tb1_H01803")
                    Dim w1_H01804 As Decimal = dr("tb1_H01804")
                    Dim w1_H01901 As Decimal = dr("tb1_H01901")
                    Dim w1_H01902 As Decimal = dr("tb1_H01902")
                    Dim w1_H01903 As Decimal = dr("tb1_H01903")
                    Dim w1_H01904 As Decimal = dr("tb1_H01904")
                    Dim gw1_02001 As Decimal = w1_H01701 + w1_H01801 + w1_H01901
                    Dim gw1_02002 As Decimal = w1_H01702 + w1_H01802 + w1_H01902
                    Dim gw1_02003 As Decimal = w1_H01703 + w1_H01803 + w1_H01903
                    Dim gw1_02004 As Decimal = w1_H01704 + w1_H01804 + w1_H01904
                    ' These numerators, and the four denominators below, come from 様式22HF2 rather
                    ' than from the three tables updated here, so nothing this loop writes to
                    ' 様式22HF12 feeds these rates. w1_年度 enters the filter through Date-to-String
                    ' conversion, so the filter text follows the current culture's date format.
                    Dim w2_H09回 As Decimal = Refer2("様式22HF2", "H05601+H05701", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "")
                    ' The suffix only picks a column: H09回 uses column 01, H09実 column 02, H13回
                    ' column 03 and H13実 column 04. That is also the order of H02201 to H02204 in
                    ' the update.
                    Dim w2_H09実 As Decimal = Refer2("様式22HF2", "H05602+H05702", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "")
                    Dim w2_H13回 As Decimal = Refer2("様式22HF2", "H05603+H05703", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "")
                    Dim w2_H13実 As Decimal = Refer2("様式22HF2", "H05604+H05704", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "")
                    ' The denominator is 056+057+058+059 minus 060 for the same column. For
                    ' example, 30+10+5+5-10 gives 40.
                    Dim w8_H09回 As Decimal = Refer2("様式22HF2", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "")
                    ' Each denominator pairs with the numerator of the same column. The numerator
                    ' 056+057 is part of the denominator, so the rate is at most 100 when the
                    ' numerator is not negative, 058+059 is not below 060 and the denominator is
                    ' positive.
                    Dim w8_H09実 As Decimal = Refer2("様式22HF2", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "")
                    Dim w8_H13回 As Decimal = Refer2("様式22HF2", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "")
                    Dim w8_H13実 As Decimal = Refer2("様式22HF2", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "")
                    ' Percentage rounded to a whole number with halves going away from zero, and a
                    ' zero denominator gives 0 instead of a division error. With Decimal
                    ' arithmetic, 45/60 gives 75, 2/3 gives 66.67 and is stored as 67, and 1/8
                    ' gives 12.5 and is stored as 13 where the default banker's rounding would
                    ' give 12.
                    Dim gw1_02201 As Decimal = If(w8_H09回 = 0, 0, Math.Round(w2_H09回 / w8_H09回 * 100, 0, MidpointRounding.AwayFromZero))
                    ' Each of the four column rates is computed on its own, so a zero denominator
                    ' in one column leaves the other three unaffected.
                    Dim gw1_02202 As Decimal = If(w8_H09実 = 0, 0, Math.Round(w2_H09実 / w8_H09実 * 100, 0, MidpointRounding.AwayFromZero))
                    Dim gw1_02203 As Decimal = If(w8_H13回 = 0, 0, Math.Round(w2_H13回 / w8_H13回 * 100, 0, MidpointRounding.AwayFromZero))
                    Dim gw1_02204 As Decimal = If(w8_H13実 = 0, 0, Math.Round(w2_H13実 / w8_H13実 * 100, 0, MidpointRounding.AwayFromZero))
                    ' tb2 rows 053 to 055 of 様式22HF12 build the 056 subtotal that is written back
                    ' to H05601 to H05604.
                    Dim w2_H05301 As Decimal = dr("tb2_H05301")
                    Dim w2_H05302 As Decimal = dr("tb2_H05302")
                    Dim w2_H05303 As Decimal = dr("tb2_H05303")
                    Dim w2_H05304 As Decimal = dr("tb2_H05304")
                    Dim w2_H05401 As Decimal = dr("tb2_H05401")
                    Dim w2_H05402 As Decimal = dr("tb2_H05402")
                    Dim w2_H05403 As Decimal = dr("tb2_H05403")
                    Dim w2_H05404 As Decimal = dr("tb2_H05404")
                    Dim w2_H05501 As Decimal = dr("tb2_H05501")
                    Dim w2_H05502 As Decimal = dr("tb2_H05502")
                    Dim w2_H05503 As Decimal = dr("tb2_H05503")
                    Dim w2_H05504 As Decimal = dr("tb2_H05504")
                    Dim gw2_05601 As Decimal = w2_H05301 + w2_H05401 + w2_H05501
                    Dim gw2_05602 As Decimal = w2_H05302 + w2_H05402 + w2_H05502
                    Dim gw2_05603 As Decimal = w2_H05303 + w2_H05403 + w2_H05503
                    Dim gw2_05604 As Decimal = w2_H05304 + w2_H05404 + w2_H05504
                    ' Rows 063 to 065 build subtotal 066 with the same three-row sum.
                    Dim w2_H06301 As Decimal = dr("tb2_H06301")
                    Dim w2_H06302 As Decimal = dr("tb2_H06302")
                    Dim w2_H06303 As Decimal = dr("tb2_H06303")
                    Dim w2_H06304 As Decimal = dr("tb2_H06304")
                    Dim w2_H06401 As Decimal = dr("tb2_H06401")
                    Dim w2_H06402 As Decimal = dr("tb2_H06402")
                    Dim w2_H06403 As Decimal = dr("tb2_H06403")
                    Dim w2_H06404 As Decimal = dr("tb2_H06404")
                    Dim w2_H06501 As Decimal = dr("tb2_H06501")
                    Dim w2_H06502 As Decimal = dr("tb2_H06502")
                    Dim w2_H06503 As Decimal = dr("tb2_H06503")
                    Dim w2_H06504 As Decimal = dr("tb2_H06504")
                    Dim gw2_06601 As Decimal = w2_H06301 + w2_H06401 + w2_H06501
                    Dim gw2_06602 As Decimal = w2_H06302 + w2_H06402 + w2_H06502
                    Dim gw2_06603 As Decimal = w2_H06303 + w2_H06403 + w2_H06503
                    Dim gw2_06604 As Decimal = w2_H06304 + w2_H06404 + w2_H06504
                    ' tb3 rows 113 to 115 build subtotal 116.
                    Dim w3_H11301 As Decimal = dr("tb3_H11301")
                    Dim w3_H11302 As Decimal = dr("tb3_H11302")
                    Dim w3_H11303 As Decimal = dr("tb3_H11303")
                    Dim w3_H11304 As Decimal = dr("tb3_H11304")
                    Dim w3_H11401 As Decimal = dr("tb3_H11401")
                    Dim w3_H11402 As Decimal = dr("tb3_H11402")
                    Dim w3_H11403 As Decimal = dr("tb3_H11403")
                    Dim w3_H11404 As Decimal = dr("tb3_H11404")
                    Dim w3_H11501 As Decimal = dr("tb3_H11501")
                    Dim w3_H11502 As Decimal = dr("tb3_H11502")
                    Dim w3_H11503 As Decimal = dr("tb3_H11503")
                    Dim w3_H11504 As Decimal = dr("tb3_H11504")
                    Dim gw3_11601 As Decimal = w3_H11301 + w3_H11401 + w3_H11501
                    Dim gw3_11602 As Decimal = w3_H11302 + w3_H11402 + w3_H11502
                    Dim gw3_11603 As Decimal = w3_H11303 + w3_H11403 + w3_H11503
                    Dim gw3_11604 As Decimal = w3_H11304 + w3_H11404 + w3_H11504

                    ' Columns H057xx to H059xx of 様式22HF12 are read under other names. 05701 to
                    ' 05704 become w2_H11回, w2_H11実, w2_H12回 and w2_H12実, 058xx maps the same way
                    ' to H16 and H17, and 059xx to H21 and H22.
                    Dim w2_H11回 As Decimal = dr("tb2_H05701")
                    Dim w2_H11実 As Decimal = dr("tb2_H05702")
                    Dim w2_H12回 As Decimal = dr("tb2_H05703")
                    Dim w2_H12実 As Decimal = dr("tb2_H05704")
                    Dim w2_H16回 As Decimal = dr("tb2_H05801")
                    Dim w2_H16実 As Decimal = dr("tb2_H05802")
                    Dim w2_H17回 As Decimal = dr("tb2_H05803")
                    Dim w2_H17実 As Decimal = dr("tb2_H05804")
                    Dim w2_H21回 As Decimal = dr("tb2_H05901")
                    Dim w2_H21実 As Decimal = dr("tb2_H05902")
                    Dim w2_H22回 As Decimal = dr("tb2_H05903")
                    Dim w2_H22実 As Decimal = dr("tb2_H05904")
                    ' For each column, 060 is set to 057+058+059 and written back to H06001 to
                    ' H06004, replacing whatever was stored there. For example, 4+1+2 gives 7.
                    Dim w9_H11回 As Decimal = w2_H11回 + w2_H16回 + w2_H21回
                    Dim w9_H11実 As Decimal = w2_H11実 + w2_H16実 + w2_H21実
                    Dim w9_H12回 As Decimal = w2_H12回 + w2_H17回 + w2_H22回
                    Dim w9_H12実 As Decimal = w2_H12実 + w2_H17実 + w2_H22実
                    ' The results from 様式22HF2 and 様式22HF2N are added together. The numerator is
                    ' 056I+057I and the denominator is 056I+057I+058I+059I-060I. The rate built
                    ' from them is written to H022I.
                    Dim gw2_H11回 As Decimal = Refer2("様式22HF2", "H056I+H057I", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "") + Refer2("様式22HF2N", "H056I+H057I", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "")
                    Dim gw2_H11実 As Decimal = Refer2("様式22HF2", "H056I+H057I+H058I+H059I-H060I", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "") + Refer2("様式22HF2N", "H056I+H057I+H058I+H059I-H060I", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, "")
                    ' Same rounding and zero-denominator rule as the rates above. A numerator of
                    ' 30 over a denominator of 40 gives 75.
                    Dim gw2_H111 As Decimal = If(gw2_H11実 = 0, 0, Math.Round(gw2_H11回 / gw2_H11実 * 100, 0, MidpointRounding.AwayFromZero))
                    '様式22HF1を更新
                    strsql = "UPDATE 様式22HF1 SET "
                    ' H01001 to H01004 are copied as text from 様式22HF2 for the same year,
                    ' prefecture and insurer, with single quotes doubled.
                    strsql &= " H01001 =  '" & Replace(Refer("様式22HF2", "H01001", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, ""), "'", "''") & "'"
                    strsql &= ",H01002 =  '" & Replace(Refer("様式22HF2", "H01002", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, ""), "'", "''") & "'"
                    strsql &= ",H01003 =  '" & Replace(Refer("様式22HF2", "H01003", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, ""), "'", "''") & "'"
                    strsql &= ",H01004 =  '" & Replace(Refer("様式22HF2", "H01004", "年度 = '" & w1_年度 & "' And 都道府県番号 = " & w1_都道府県番号 & " And 保険者番号 = " & w1_保険者番号, ""), "'", "''") & "'"
                    ' H016xx and H020xx receive the subtotals computed above, replacing the stored
                    ' ones. With the earlier example, H01601 becomes 60.
                    strsql &= ",H01601 =  " & gw1_01601
                    strsql &= ",H01602 =  " & gw1_01602
                    strsql &= ",H01603 =  " & gw1_01603
                    strsql &= ",H01604 =  " & gw1_01604
                    strsql &= ",H02001 =  " & gw1_02001
                    strsql &= ",H02002 =  " & gw1_02002
                    strsql &= ",H02003 =  " & gw1_02003
                    strsql &= ",H02004 =  " & gw1_02004
                    ' H02201 to H02204 receive the column rates built from 様式22HF2, which are
                    ' already whole numbers after rounding.
                    strsql &= ",H02201 =  " & gw1_02201
                    strsql &= ",H02202 =  " & gw1_02202
                    strsql &= ",H02203 =  " & gw1_02203
                    strsql &= ",H02204 =  " & gw1_02204
                    ' In Visual Basic, + binds tighter than &, so the four Decimals are added
                    ' first and only their sum is appended as text. For example, 1, 2, 3 and 4 in
                    ' H01101 to H01104 give H011I = 10.
                    strsql &= ",H011I =  " & w1_H01101 + w1_H01102 + w1_H01103 + w1_H01104
                    strsql &= ",H012I =  " & w1_H01201 + w1_H01202 + w1_H01203 + w1_H01204
                    strsql &= ",H013I =  " & w1_H01301 + w1_H01302 + w1_H01303 + w1_H01304
                    strsql &= ",H014I =  " & w1_H01401 + w1_H01402 + w1_H01403 + w1_H01404
                    strsql &= ",H015I =  " & w1_H01501 + w1_H01502 + w1_H01503 + w1_H01504
                    ' H016I adds the recomputed subtotals rather than the stored ones, so it
                    ' matches the H016xx values set in this same statement. H020I works the same
                    ' way.
                    strsql &= ",H016I =  " & gw1_01601 + gw1_01602 + gw1_01603 + gw1_01604
                    strsql &= ",H017I =  " & w1_H01701 + w1_H01702 + w1_H01703 + w1_H01704
                    strsql &= ",H018I =  " & w1_H01801 + w1_H01802 + w1_H01803 + w1_H01804
                    strsql &= ",H019I =  " & w1_H01901 + w1_H01902 + w1_H01903 + w1_H01904
                    strsql &= ",H020I =  " & gw1_02001 + gw1_02002 + gw1_02003 + gw1_02004
                    ' H022I receives the single rate combining 様式22HF2 and 様式22HF2N.
                    strsql &= ",H022I =  " & gw2_H111
                    '算定省令の基盤を更新---2019/06/10
                    strsql &= ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & w1_年度 & "' And TCD = " & w1_都道府県番号 & " And HCD = " & w1_保険者番号, ""), "'", "''") & "'"
                    ' PKSEQ of the joined row pins each update to exactly the row that was read.
                    strsql += " where PKSEQ = " & dr("tb1_PKSEQ") & ";"
                    ' Each table is updated by its own statement, so 様式22HF1 is already changed if
                    ' one of the next two updates fails and ends the run.
                    db.ExecuteSql(strsql)
                    '様式22HF12を更新
                    strsql = "UPDATE 様式22HF12 SET "
                    strsql &= " H02601 =  " & gw2_02601
                    strsql &= ",H02602 =  " & gw2_02602
                    strsql &= ",H02603 =  " & gw2_02603
                    strsql &= ",H02604 =  " & gw2_02604
                    strsql &= ",H05601 =  " & gw2_05601
                    strsql &= ",H05602 =  " & gw2_05602
                    strsql &= ",H05603 =  " & gw2_05603
                    strsql &= ",H05604 =  " & gw2_05604
                    strsql &= ",H06601 =  " & gw2_06601
                    strsql &= ",H06602 =  " & gw2_06602
                    strsql &= ",H06603 =  " & gw2_06603
                    strsql &= ",H06604 =  " & gw2_06604
                    ' H06001 to H06004 take the w9 column sums, so after this update 060 equals
                    ' 057+058+059 in each column.
                    strsql &= ",H06001 =  " & w9_H11回
                    strsql &= ",H06002 =  " & w9_H11実
                    strsql &= ",H06003 =  " & w9_H12回
                    strsql &= ",H06004 =  " & w9_H12実
                    strsql &= ",H023I =  " & w2_H02301 + w2_H02302 + w2_H02303 + w2_H02304
                    strsql &= ",H024I =  " & w2_H02401 + w2_H02402 + w2_H02403 + w2_H02404
                    strsql &= ",H025I =  " & w2_H02501 + w2_H02502 + w2_H02503 + w2_H02504
                    strsql &= ",H026I =  " & gw2_02601 + gw2_02602 + gw2_02603 + gw2_02604
                    strsql &= ",H053I =  " & w2_H05301 + w2_H05302 + w2_H05303 + w2_H05304
                    strsql &= ",H054I =  " & w2_H05401 + w2_H05402 + w2_H05403 + w2_H05404
                    strsql &= ",H055I =  " & w2_H05501 + w2_H05502 + w2_H05503 + w2_H05504
                    strsql &= ",H056I =  " & gw2_05601 + gw2_05602 + gw2_05603 + gw2_05604
                    strsql &= ",H063I =  " & w2_H06301 + w2_H06302 + w2_H06303 + w2_H06304
                    strsql &= ",H064I =  " & w2_H06401 + w2_H06402 + w2_H06403 + w2_H06404
                    strsql &= ",H065I =  " & w2_H06501 + w2_H06502 + w2_H06503 + w2_H06504
                    strsql &= ",H066I =  " & gw2_06601 + gw2_06602 + gw2_06603 + gw2_06604
                    ' 057I to 059I total the four columns as read, without the w9 sums.
                    strsql &= ",H057I =  " & w2_H11回 + w2_H11実 + w2_H12回 + w2_H12実
                    strsql &= ",H058I =  " & w2_H16回 + w2_H16実 + w2_H17回 + w2_H17実
                    strsql &= ",H059I =  " & w2_H21回 + w2_H21実 + w2_H22回 + w2_H22実
                    ' Because each w9 value is the column-wise sum of 057, 058 and 059, H060I
                    ' equals H057I + H058I + H059I.
                    strsql &= ",H060I =  " & w9_H11回 + w9_H11実 + w9_H12回 + w9_H12実
                    ' tb2's own PKSEQ addresses the 様式22HF12 row that was joined, independent of
                    ' the tb1 key.
                    strsql += " where PKSEQ = " & dr("tb2_PKSEQ") & ";"
                    db.ExecuteSql(strsql)
                    '様式22HF13を更新
                    strsql = "UPDATE 様式22HF13 SET "
                    strsql &= " H09601 =  " & gw3_09601
                    strsql &= ",H09602 =  " & gw3_09602
                    strsql &= ",H09603 =  " & gw3_09603
                    strsql &= ",H09604 =  " & gw3_09604
                    strsql &= ",H11601 =  " & gw3_11601
                    strsql &= ",H11602 =  " & gw3_11602
                    strsql &= ",H11603 =  " & gw3_11603
                    strsql &= ",H11604 =  " & gw3_11604
                    strsql &= ",H093I =  " & w3_H09301 + w3_H09302 + w3_H09303 + w3_H09304
                    strsql &= ",H094I =  " & w3_H09401 + w3_H09402 + w3_H09403 + w3_H09404
                    strsql &= ",H095I =  " & w3_H09501 + w3_H09502 + w3_H09503 + w3_H09504
                    strsql &= ",H096I =  " & gw3_09601 + gw3_09602 + gw3_09603 + gw3_09604
                    strsql &= ",H113I =  " & w3_H11301 + w3_H11302 + w3_H11303 + w3_H11304
                    strsql &= ",H114I =  " & w3_H11401 + w3_H11402 + w3_H11403 + w3_H11404
                    strsql &= ",H115I =  " & w3_H11501 + w3_H11502 + w3_H11503 + w3_H11504
                    strsql &= ",H116I =  " & gw3_11601 + gw3_11602 + gw3_11603 + gw3_11604
                    ' This is the last of the three updates for this insurer. After it, the loop
                    ' moves on to the next joined row.
                    strsql += " where PKSEQ = " & dr("tb3_PKSEQ") & ";"
                    db.ExecuteSql(strsql)
                End While
            End If
            ' Also reached when no row matched, so True does not mean anything was updated.
            Return True
        Catch ex As Exception
            ' The message is prefixed with the function name and the original exception is kept as
            ' InnerException.
            Throw New Exception("基022F1更 " & ex.Message, ex)
        Finally
            ' Runs on both paths, so the reader is disposed even when an update throws partway
            ' through the loop.
            If dr IsNot Nothing Then
                ' Dispose closes the reader, so its result set is released before any exception
                ' reaches the caller.
                dr.Dispose()
            End If
        End Try

    End Function


End Class
