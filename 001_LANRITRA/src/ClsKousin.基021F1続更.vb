Partial Public Class ClsKousin

    ''' <summary>
    ''' 様式21HF1N 続更新
    ''' </summary>
    ''' <param name="gikbn1">1=広域</param>
    Public Function 基021F1続更(ByVal gikbn1 As Integer) As Boolean

        ' Recomputes totals and rates in 様式21HF1N, 様式21HF12N and 様式21HF13N for one year and
        ' prefecture, then writes them back one fund at a time.
        Dim rs As Odbc.OdbcDataReader = Nothing
        ' flag and rs are declared before the Try, so the Finally block and the final Return can
        ' still reach them after either an exception or a normal exit.
        Dim flag As Boolean = False
        ' The same wSQL string is reused. It first holds the joined select, then inside the loop
        ' it is overwritten three times per fund, once for each UPDATE. Overwriting it does not
        ' disturb the open reader, because the select text has already been passed to ExecuteSql2.
        Dim wSQL As String = ""

        ' Every selected column gets an alias with the prefix tb1_, tb2_ or tb3_, and the loop
        ' reads each value by that alias. Renaming or dropping a column here therefore means
        ' changing the matching rs.Item name too. The prefix also keeps the three identically
        ' named PKSEQ and key columns apart.
        wSQL = "select "
        ' The three PKSEQ values identify the exact rows that the three UPDATE statements target
        ' at the end of each loop pass, one row per table.
        wSQL += " tb1.PKSEQ as tb1_PKSEQ"
        wSQL += ",tb2.PKSEQ as tb2_PKSEQ"
        wSQL += ",tb3.PKSEQ as tb3_PKSEQ"

        ' The year and the two codes from tb1 become wNendo, wTCD and wHCD in the loop. Every
        ' Refer and Refer2 lookup for that fund is keyed on them.
        wSQL += ",tb1.年度 as tb1_年度"
        wSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        wSQL += ",tb1.保険者番号 as tb1_保険者番号"

        wSQL += ",tb1.H01001 as tb1_H01001"
        wSQL += ",tb1.H01002 as tb1_H01002"
        wSQL += ",tb1.H01003 as tb1_H01003"
        wSQL += ",tb1.H01004 as tb1_H01004"

        wSQL += ",tb1.H01101 as tb1_H01101"
        wSQL += ",tb1.H01102 as tb1_H01102"
        wSQL += ",tb1.H01103 as tb1_H01103"
        wSQL += ",tb1.H01104 as tb1_H01104"

        wSQL += ",tb1.H01201 as tb1_H01201"
        wSQL += ",tb1.H01202 as tb1_H01202"
        wSQL += ",tb1.H01203 as tb1_H01203"
        wSQL += ",tb1.H01204 as tb1_H01204"

        ' Rows 13, 14 and 15 are read for two uses: their per-suffix sums become row 16, and their
        ' own four-column sums become H013I to H015I.
        wSQL += ",tb1.H01301 as tb1_H01301"
        wSQL += ",tb1.H01302 as tb1_H01302"
        wSQL += ",tb1.H01303 as tb1_H01303"
        wSQL += ",tb1.H01304 as tb1_H01304"

        wSQL += ",tb1.H01401 as tb1_H01401"
        wSQL += ",tb1.H01402 as tb1_H01402"
        wSQL += ",tb1.H01403 as tb1_H01403"
        wSQL += ",tb1.H01404 as tb1_H01404"

        wSQL += ",tb1.H01501 as tb1_H01501"
        wSQL += ",tb1.H01502 as tb1_H01502"
        wSQL += ",tb1.H01503 as tb1_H01503"
        wSQL += ",tb1.H01504 as tb1_H01504"

        wSQL += ",tb1.H01601 as tb1_H01601"
        wSQL += ",tb1.H01602 as tb1_H01602"
        wSQL += ",tb1.H01603 as tb1_H01603"
        wSQL += ",tb1.H01604 as tb1_H01604"

        wSQL += ",tb1.H01701 as tb1_H01701"
        wSQL += ",tb1.H01702 as tb1_H01702"
        wSQL += ",tb1.H01703 as tb1_H01703"
        wSQL += ",tb1.H01704 as tb1_H01704"

        wSQL += ",tb1.H01801 as tb1_H01801"
        wSQL += ",tb1.H01802 as tb1_H01802"
        wSQL += ",tb1.H01803 as tb1_H01803"
        wSQL += ",tb1.H01804 as tb1_H01804"

        wSQL += ",tb1.H01901 as tb1_H01901"
        wSQL += ",tb1.H01902 as tb1_H01902"
        wSQL += ",tb1.H01903 as tb1_H01903"
        wSQL += ",tb1.H01904 as tb1_H01904"

        wSQL += ",tb1.H02001 as tb1_H02001"
        wSQL += ",tb1.H02002 as tb1_H02002"
        wSQL += ",tb1.H02003 as tb1_H02003"
        wSQL += ",tb1.H02004 as tb1_H02004"

        wSQL += ",tb1.H02201 as tb1_H02201"
        wSQL += ",tb1.H02202 as tb1_H02202"
        wSQL += ",tb1.H02203 as tb1_H02203"
        wSQL += ",tb1.H02204 as tb1_H02204"

        wSQL += ",tb1.H04101 as tb1_H04101"
        wSQL += ",tb1.H04102 as tb1_H04102"
        wSQL += ",tb1.H04103 as tb1_H04103"
        wSQL += ",tb1.H04104 as tb1_H04104"

        wSQL += ",tb1.H011I as tb1_H011I"
        wSQL += ",tb1.H012I as tb1_H012I"
        wSQL += ",tb1.H013I as tb1_H013I"
        wSQL += ",tb1.H014I as tb1_H014I"
        wSQL += ",tb1.H015I as tb1_H015I"
        wSQL += ",tb1.H016I as tb1_H016I"
        wSQL += ",tb1.H017I as tb1_H017I"
        wSQL += ",tb1.H018I as tb1_H018I"
        wSQL += ",tb1.H019I as tb1_H019I"
        wSQL += ",tb1.H020I as tb1_H020I"
        wSQL += ",tb1.H022I as tb1_H022I"

        wSQL += ",tb1.省令8条 as tb1_省令8条"

        ' From 様式21HF12N, rows 23 to 25 feed row 26, rows 53 to 55 feed the H056 columns, rows 57
        ' to 59 feed the H060 columns, and rows 63 to 65 feed row 66. Each derived total is
        ' recomputed from its component rows on every run.
        wSQL += ",tb2.H02301 as tb2_H02301"
        wSQL += ",tb2.H02302 as tb2_H02302"
        wSQL += ",tb2.H02303 as tb2_H02303"
        wSQL += ",tb2.H02304 as tb2_H02304"

        wSQL += ",tb2.H02401 as tb2_H02401"
        wSQL += ",tb2.H02402 as tb2_H02402"
        wSQL += ",tb2.H02403 as tb2_H02403"
        wSQL += ",tb2.H02404 as tb2_H02404"

        wSQL += ",tb2.H02501 as tb2_H02501"
        wSQL += ",tb2.H02502 as tb2_H02502"
        wSQL += ",tb2.H02503 as tb2_H02503"
        wSQL += ",tb2.H02504 as tb2_H02504"

        wSQL += ",tb2.H02601 as tb2_H02601"
        wSQL += ",tb2.H02602 as tb2_H02602"
        wSQL += ",tb2.H02603 as tb2_H02603"
        wSQL += ",tb2.H02604 as tb2_H02604"

        wSQL += ",tb2.H05301 as tb2_H05301"
        wSQL += ",tb2.H05302 as tb2_H05302"
        wSQL += ",tb2.H05303 as tb2_H05303"
        wSQL += ",tb2.H05304 as tb2_H05304"

        wSQL += ",tb2.H05401 as tb2_H05401"
        wSQL += ",tb2.H05402 as tb2_H05402"
        wSQL += ",tb2.H05403 as tb2_H05403"
        wSQL += ",tb2.H05404 as tb2_H05404"

        wSQL += ",tb2.H05501 as tb2_H05501"
        wSQL += ",tb2.H05502 as tb2_H05502"
        wSQL += ",tb2.H05503 as tb2_H05503"
        wSQL += ",tb2.H05504 as tb2_H05504"

        wSQL += ",tb2.H05601 as tb2_H05601"
        wSQL += ",tb2.H05602 as tb2_H05602"
        wSQL += ",tb2.H05603 as tb2_H05603"
        wSQL += ",tb2.H05604 as tb2_H05604"

        wSQL += ",tb2.H05701 as tb2_H05701"
        wSQL += ",tb2.H05702 as tb2_H05702"
        wSQL += ",tb2.H05703 as tb2_H05703"
        wSQL += ",tb2.H05704 as tb2_H05704"

        wSQL += ",tb2.H05801 as tb2_H05801"
        wSQL += ",tb2.H05802 as tb2_H05802"
        wSQL += ",tb2.H05803 as tb2_H05803"
        wSQL += ",tb2.H05804 as tb2_H05804"

        wSQL += ",tb2.H05901 as tb2_H05901"
        wSQL += ",tb2.H05902 as tb2_H05902"
        wSQL += ",tb2.H05903 as tb2_H05903"
        wSQL += ",tb2.H05904 as tb2_H05904"

        wSQL += ",tb2.H06001 as tb2_H06001"
        wSQL += ",tb2.H06002 as tb2_H06002"
        wSQL += ",tb2.H06003 as tb2_H06003"
        wSQL += ",tb2.H06004 as tb2_H06004"

        wSQL += ",tb2.H06301 as tb2_H06301"
        wSQL += ",tb2.H06302 as tb2_H06302"
        wSQL += ",tb2.H06303 as tb2_H06303"
        wSQL += ",tb2.H06304 as tb2_H06304"

        wSQL += ",tb2.H06401 as tb2_H06401"
        wSQL += ",tb2.H06402 as tb2_H06402"
        wSQL += ",tb2.H06403 as tb2_H06403"
        wSQL += ",tb2.H06404 as tb2_H06404"

        wSQL += ",tb2.H06501 as tb2_H06501"
        wSQL += ",tb2.H06502 as tb2_H06502"
        wSQL += ",tb2.H06503 as tb2_H06503"
        wSQL += ",tb2.H06504 as tb2_H06504"

        wSQL += ",tb2.H06601 as tb2_H06601"
        wSQL += ",tb2.H06602 as tb2_H06602"
        wSQL += ",tb2.H06603 as tb2_H06603"
        wSQL += ",tb2.H06604 as tb2_H06604"

        wSQL += ",tb2.H023I as tb2_H023I"
        wSQL += ",tb2.H024I as tb2_H024I"
        wSQL += ",tb2.H025I as tb2_H025I"
        wSQL += ",tb2.H026I as tb2_H026I"
        wSQL += ",tb2.H053I as tb2_H053I"
        wSQL += ",tb2.H054I as tb2_H054I"
        wSQL += ",tb2.H055I as tb2_H055I"
        wSQL += ",tb2.H056I as tb2_H056I"
        wSQL += ",tb2.H057I as tb2_H057I"
        wSQL += ",tb2.H058I as tb2_H058I"
        wSQL += ",tb2.H059I as tb2_H059I"
        wSQL += ",tb2.H060I as tb2_H060I"
        wSQL += ",tb2.H063I as tb2_H063I"
        wSQL += ",tb2.H064I as tb2_H064I"
        wSQL += ",tb2.H065I as tb2_H065I"
        wSQL += ",tb2.H066I as tb2_H066I"

        ' From 様式21HF13N, rows 93 to 95 are summed into row 96 and rows 113 to 115 into row 116,
        ' following the same four-suffix and I-total pattern as the other two tables.
        wSQL += ",tb3.H09301 as tb3_H09301"
        wSQL += ",tb3.H09302 as tb3_H09302"
        wSQL += ",tb3.H09303 as tb3_H09303"
        wSQL += ",tb3.H09304 as tb3_H09304"

        wSQL += ",tb3.H09401 as tb3_H09401"
        wSQL += ",tb3.H09402 as tb3_H09402"
        wSQL += ",tb3.H09403 as tb3_H09403"
        wSQL += ",tb3.H09404 as tb3_H09404"

        wSQL += ",tb3.H09501 as tb3_H09501"
        wSQL += ",tb3.H09502 as tb3_H09502"
        wSQL += ",tb3.H09503 as tb3_H09503"
        wSQL += ",tb3.H09504 as tb3_H09504"

        wSQL += ",tb3.H09601 as tb3_H09601"
        wSQL += ",tb3.H09602 as tb3_H09602"
        wSQL += ",tb3.H09603 as tb3_H09603"
        wSQL += ",tb3.H09604 as tb3_H09604"

        wSQL += ",tb3.H11301 as tb3_H11301"
        wSQL += ",tb3.H11302 as tb3_H11302"
        wSQL += ",tb3.H11303 as tb3_H11303"
        wSQL += ",tb3.H11304 as tb3_H11304"

        wSQL += ",tb3.H11401 as tb3_H11401"
        wSQL += ",tb3.H11402 as tb3_H11402"
        wSQL += ",tb3.H11403 as tb3_H11403"
        wSQL += ",tb3.H11404 as tb3_H11404"

        wSQL += ",tb3.H11501 as tb3_H11501"
        wSQL += ",tb3.H11502 as tb3_H11502"
        wSQL += ",tb3.H11503 as tb3_H11503"
        wSQL += ",tb3.H11504 as tb3_H11504"

        wSQL += ",tb3.H11601 as tb3_H11601"
        wSQL += ",tb3.H11602 as tb3_H11602"
        wSQL += ",tb3.H11603 as tb3_H11603"
        wSQL += ",tb3.H11604 as tb3_H11604"

        wSQL += ",tb3.H093I as tb3_H093I"
        wSQL += ",tb3.H094I as tb3_H094I"
        wSQL += ",tb3.H095I as tb3_H095I"
        wSQL += ",tb3.H096I as tb3_H096I"
        wSQL += ",tb3.H113I as tb3_H113I"
        wSQL += ",tb3.H114I as tb3_H114I"
        wSQL += ",tb3.H115I as tb3_H115I"
        wSQL += ",tb3.H116I as tb3_H116I"

        ' tb1 drives the query. The where clause filters on its year, prefecture and fund, and tb2
        ' and tb3 come in only through the joins.
        wSQL += " from 様式21HF1N as tb1"
        ' Inner joins mean that a fund lacking a row in 様式21HF12N or 様式21HF13N for the same year
        ' and codes is skipped, and none of its three tables is updated. If a key matched several
        ' rows, the 様式21HF1N row would be updated once per combination.
        wSQL += " inner join 様式21HF12N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' tb3 is joined on the same three keys as tb2, so each result row pairs one row from each
        ' of the three tables for one fund.
        wSQL += " inner join 様式21HF13N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        ' 年度 is compared as a quoted literal, while the prefecture code is compared as a bare
        ' number.
        wSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and " & " ("
        ' gikbn1 is written into the SQL as a literal, so the database picks the branch. 0 limits
        ' the run to the fund in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 takes every fund of the prefecture whose
        ' 保険者マスタ SEL is 1. Any other value matches no row, and the method still returns True.
        wSQL += "( " & gikbn1.ToString & " = 0 " & " and " & " tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        ' The subquery is compared as a single value, so 保険者マスタ must hold at most one row per TCD
        ' and HCD. A missing row or a null SEL excludes the fund.
        wSQL += "  or  " & "( " & gikbn1.ToString & "= 1 " & " and " & "  " & "(select SEL from 保険者マスタ where  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号) " & " = 1)) "

        ' The query, every calculation and all three UPDATE statements for every fund sit inside
        ' this Try. A failure at any point, including a failed conversion or a failed lookup,
        ' surfaces through the Catch below.
        Try

            ' The reader stays open for the whole loop, so each fund's UPDATE statements are
            ' issued through db.ExecuteSql while this reader is still being read.
            rs = db.ExecuteSql2(wSQL)

            ' When no row matches, nothing is updated and the method still returns True.
            If rs.HasRows = True Then
                ' Each Read yields one fund's joined triple of rows. Everything computed in one
                ' pass uses only that row's values and lookups keyed on its year and codes, so no
                ' fund's figures depend on another fund's.
                While rs.Read()
                    '基本変数代入'

                    Dim wNendo As DateTime = Nothing
                    Dim wTCD As Decimal = Nothing
                    Dim wHCD As Decimal = Nothing

                    ' The year is held as a DateTime. Wherever wNendo is concatenated into a
                    ' lookup condition below, its text therefore comes from the Visual Basic
                    ' date-to-string conversion, not from the column's own text.
                    wNendo = rs.Item("tb1_年度")
                    ' The codes are held as Decimal and go into the lookup conditions unquoted,
                    ' matching the numeric comparison in the main query's where clause.
                    wTCD = rs.Item("tb1_都道府県番号")
                    wHCD = rs.Item("tb1_保険者番号")

                    ' Each column is converted straight to Decimal, so a null value makes the
                    ' conversion throw and ends the whole run. Statements already executed for
                    ' earlier funds stay applied, since this method does not undo them.
                    Dim tb1_H01101 As Decimal = rs.Item("tb1_H01101")
                    Dim tb1_H01102 As Decimal = rs.Item("tb1_H01102")
                    Dim tb1_H01103 As Decimal = rs.Item("tb1_H01103")
                    Dim tb1_H01104 As Decimal = rs.Item("tb1_H01104")
                    Dim tb1_H01201 As Decimal = rs.Item("tb1_H01201")
                    Dim tb1_H01202 As Decimal = rs.Item("tb1_H01202")
                    Dim tb1_H01203 As Decimal = rs.Item("tb1_H01203")
                    Dim tb1_H01204 As Decimal = rs.Item("tb1_H01204")
                    Dim tb1_H01301 As Decimal = rs.Item("tb1_H01301")
                    Dim tb1_H01302 As Decimal = rs.Item("tb1_H01302")
                    Dim tb1_H01303 As Decimal = rs.Item("tb1_H01303")
                    Dim tb1_H01304 As Decimal = rs.Item("tb1_H01304")
                    Dim tb1_H01401 As Decimal = rs.Item("tb1_H01401")
                    Dim tb1_H01402 As Decimal = rs.Item("tb1_H01402")
                    Dim tb1_H01403 As Decimal = rs.Item("tb1_H01403")
                    Dim tb1_H01404 As Decimal = rs.Item("tb1_H01404")
                    Dim tb1_H01501 As Decimal = rs.Item("tb1_H01501")
                    Dim tb1_H01502 As Decimal = rs.Item("tb1_H01502")
                    Dim tb1_H01503 As Decimal = rs.Item("tb1_H01503")
                    Dim tb1_H01504 As Decimal = rs.Item("tb1_H01504")

                    ' For each of the four suffixes, row 16 is rows 13 + 14 + 15, e.g. 10 + 20 + 5
                    ' = 35 for H01601.
                    Dim t16001 As Decimal = tb1_H01301 + tb1_H01401 + tb1_H01501
                    Dim t16002 As Decimal = tb1_H01302 + tb1_H01402 + tb1_H01502
                    Dim t16003 As Decimal = tb1_H01303 + tb1_H01403 + tb1_H01503
                    Dim t16004 As Decimal = tb1_H01304 + tb1_H01404 + tb1_H01504



                    Dim tb2_H02301 As Decimal = rs.Item("tb2_H02301")
                    Dim tb2_H02302 As Decimal = rs.Item("tb2_H02302")
                    Dim tb2_H02303 As Decimal = rs.Item("tb2_H02303")
                    Dim tb2_H02304 As Decimal = rs.Item("tb2_H02304")
                    Dim tb2_H02401 As Decimal = rs.Item("tb2_H02401")
                    Dim tb2_H02402 As Decimal = rs.Item("tb2_H02402")
                    Dim tb2_H02403 As Decimal = rs.Item("tb2_H02403")
                    Dim tb2_H02404 As Decimal = rs.Item("tb2_H02404")
                    Dim tb2_H02501 As Decimal = rs.Item("tb2_H02501")
                    Dim tb2_H02502 As Decimal = rs.Item("tb2_H02502")
                    Dim tb2_H02503 As Decimal = rs.Item("tb2_H02503")
                    Dim tb2_H02504 As Decimal = rs.Item("tb2_H02504")

                    ' Row 26 is rows 23 + 24 + 25 for each suffix.
                    Dim t26001 As Decimal = tb2_H02301 + tb2_H02401 + tb2_H02501
                    Dim t26002 As Decimal = tb2_H02302 + tb2_H02402 + tb2_H02502
                    Dim t26003 As Decimal = tb2_H02303 + tb2_H02403 + tb2_H02503
                    Dim t26004 As Decimal = tb2_H02304 + tb2_H02404 + tb2_H02504


                    ' These are rows 93 to 95 of 様式21HF13N, read to form row 96 and to give H093I
                    ' to H095I in the third UPDATE.
                    Dim tb3_H09301 As Decimal = rs.Item("tb3_H09301")
                    Dim tb3_H09302 As Decimal = rs.Item("tb3_H09302")
                    Dim tb3_H09303 As Decimal = rs.Item("tb3_H09303")
                    Dim tb3_H09304 As Decimal = rs.Item("tb3_H09304")
                    Dim tb3_H09401 As Decimal = rs.Item("tb3_H09401")
                    Dim tb3_H09402 As Decimal = rs.Item("tb3_H09402")
                    Dim tb3_H09403 As Decimal = rs.Item("tb3_H09403")
                    Dim tb3_H09404 As Decimal = rs.Item("tb3_H09404")
                    Dim tb3_H09501 As Decimal = rs.Item("tb3_H09501")
                    Dim tb3_H09502 As Decimal = rs.Item("tb3_H09502")
                    Dim tb3_H09503 As Decimal = rs.Item("tb3_H09503")
                    Dim tb3_H09504 As Decimal = rs.Item("tb3_H09504")

                    ' Row 96 is rows 93 + 94 + 95 for each suffix.
                    Dim t96001 As Decimal = tb3_H09301 + tb3_H09401 + tb3_H09501
                    ' For example, suffix 02 values of 4, 6 and 0 in rows 93, 94 and 95 give
                    ' H09602 = 10.
                    Dim t96002 As Decimal = tb3_H09302 + tb3_H09402 + tb3_H09502
                    Dim t96003 As Decimal = tb3_H09303 + tb3_H09403 + tb3_H09503
                    Dim t96004 As Decimal = tb3_H09304 + tb3_H09404 + tb3_H09504


                    ' Rows 17 to 19 are read after the other tables' rows, but the order does not
                    ' matter. All values come from the same reader row, and nothing is written
                    ' until every figure for this fund has been computed.
                    Dim tb1_H01701 As Decimal = rs.Item("tb1_H01701")
                    Dim tb1_H01702 As Decimal = rs.Item("tb1_H01702")
                    Dim tb1_H01703 As Decimal = rs.Item("tb1_H01703")
                    Dim tb1_H01704 As Decimal = rs.Item("tb1_H01704")
                    Dim tb1_H01801 As Decimal = rs.Item("tb1_H01801")
                    Dim tb1_H01802 As Decimal = rs.Item("tb1_H01802")
                    Dim tb1_H01803 As Decimal = rs.Item("tb1_H01803")
                    Dim tb1_H01804 As Decimal = rs.Item("tb1_H01804")
                    Dim tb1_H01901 As Decimal = rs.Item("tb1_H01901")
                    Dim tb1_H01902 As Decimal = rs.Item("tb1_H01902")
                    Dim tb1_H01903 As Decimal = rs.Item("tb1_H01903")
                    Dim tb1_H01904 As Decimal = rs.Item("tb1_H01904")

                    ' Rows 17 + 18 + 19 are stored in H020xx, not in a row-17 column.
                    Dim t17008 As Decimal = tb1_H01701 + tb1_H01801 + tb1_H01901
                    Dim t17009 As Decimal = tb1_H01702 + tb1_H01802 + tb1_H01902
                    Dim t17010 As Decimal = tb1_H01703 + tb1_H01803 + tb1_H01903
                    Dim t17011 As Decimal = tb1_H01704 + tb1_H01804 + tb1_H01904


                    ' These numerators come from 様式21HF2N through Refer2, keyed by the current
                    ' row's year, prefecture and fund. They do not come from the joined tb2 table
                    ' 様式21HF12N. The H056 columns written later go to 様式21HF12N, so they never
                    ' feed these rates.
                    Dim t56001 As Decimal = Refer2("様式21HF2N", "H05601+H05701", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "")
                    ' The eight Refer2 calls for the suffix rates share one where condition, and
                    ' only the summed expression changes, with the suffix 01 to 04 picking the
                    ' column set. Adding the four Refer2 calls for H022I and the five Refer calls
                    ' in the first UPDATE, each fund costs seventeen separate lookups.
                    Dim t56002 As Decimal = Refer2("様式21HF2N", "H05602+H05702", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "")
                    Dim t56003 As Decimal = Refer2("様式21HF2N", "H05603+H05703", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "")
                    Dim t56004 As Decimal = Refer2("様式21HF2N", "H05604+H05704", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "")

                    ' The trailing underscore marks the denominators, built as H056 + H057 + H058
                    ' + H059 − H060 from 様式21HF2N. t56004 without the underscore is a numerator,
                    ' so swapping the two names silently changes H02204.
                    Dim t56004_ As Decimal = Refer2("様式21HF2N", "H05601+H05701+H05801+H05901-H06001", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "")
                    ' The suffixes of the underscored names step by four (004, 008, 012, 016),
                    ' while the numerators step by one (001 to 004). The division below pairs them
                    ' by position, so suffix 03 is t56003 divided by t56012_.
                    Dim t56008_ As Decimal = Refer2("様式21HF2N", "H05602+H05702+H05802+H05902-H06002", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "")
                    Dim t56012_ As Decimal = Refer2("様式21HF2N", "H05603+H05703+H05803+H05903-H06003", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "")
                    Dim t56016_ As Decimal = Refer2("様式21HF2N", "H05604+H05704+H05804+H05904-H06004", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "")

                    ' The rate is numerator ÷ denominator × 100, rounded by cm.Round to zero
                    ' places with its mode argument 1. Only an exactly zero denominator is
                    ' guarded, and it yields 0. Because the denominator subtracts H060, it can be
                    ' negative, which gives a negative rate. Example: 45 / 60 × 100 = 75.
                    Dim t22001 As Decimal = If(t56004_ = 0, 0, cm.Round(t56001 / t56004_ * 100, 0, 1))
                    ' Example of the zero guard: if H05602 + H05702 + H05802 + H05902 − H06002 is
                    ' 30 + 10 + 0 + 0 − 40 = 0, H02202 is written as 0 and no division takes
                    ' place.
                    Dim t22002 As Decimal = If(t56008_ = 0, 0, cm.Round(t56002 / t56008_ * 100, 0, 1))
                    Dim t22003 As Decimal = If(t56012_ = 0, 0, cm.Round(t56003 / t56012_ * 100, 0, 1))
                    Dim t22004 As Decimal = If(t56016_ = 0, 0, cm.Round(t56004 / t56016_ * 100, 0, 1))


                    ' These are rows 53 to 55 of 様式21HF12N. They are summed per suffix into t56 to
                    ' t59, and each row is also totalled into H053I to H055I.
                    Dim tb2_H05301 As Decimal = rs.Item("tb2_H05301")
                    Dim tb2_H05302 As Decimal = rs.Item("tb2_H05302")
                    Dim tb2_H05303 As Decimal = rs.Item("tb2_H05303")
                    Dim tb2_H05304 As Decimal = rs.Item("tb2_H05304")
                    Dim tb2_H05401 As Decimal = rs.Item("tb2_H05401")
                    Dim tb2_H05402 As Decimal = rs.Item("tb2_H05402")
                    Dim tb2_H05403 As Decimal = rs.Item("tb2_H05403")
                    Dim tb2_H05404 As Decimal = rs.Item("tb2_H05404")
                    Dim tb2_H05501 As Decimal = rs.Item("tb2_H05501")
                    Dim tb2_H05502 As Decimal = rs.Item("tb2_H05502")
                    Dim tb2_H05503 As Decimal = rs.Item("tb2_H05503")
                    Dim tb2_H05504 As Decimal = rs.Item("tb2_H05504")

                    ' The H053 + H054 + H055 totals are written to H056xx of 様式21HF12N.
                    Dim t56 As Decimal = tb2_H05301 + tb2_H05401 + tb2_H05501
                    ' Despite their names, t57, t58 and t59 hold suffixes 02, 03 and 04 of the row
                    ' 56 sum, not rows 57 to 59. They are written to H05602 to H05604.
                    Dim t57 As Decimal = tb2_H05302 + tb2_H05402 + tb2_H05502
                    Dim t58 As Decimal = tb2_H05303 + tb2_H05403 + tb2_H05503
                    Dim t59 As Decimal = tb2_H05304 + tb2_H05404 + tb2_H05504

                    Dim tb2_H06301 As Decimal = rs.Item("tb2_H06301")
                    Dim tb2_H06302 As Decimal = rs.Item("tb2_H06302")
                    Dim tb2_H06303 As Decimal = rs.Item("tb2_H06303")
                    Dim tb2_H06304 As Decimal = rs.Item("tb2_H06304")
                    Dim tb2_H06401 As Decimal = rs.Item("tb2_H06401")
                    Dim tb2_H06402 As Decimal = rs.Item("tb2_H06402")
                    Dim tb2_H06403 As Decimal = rs.Item("tb2_H06403")
                    Dim tb2_H06404 As Decimal = rs.Item("tb2_H06404")
                    Dim tb2_H06501 As Decimal = rs.Item("tb2_H06501")
                    Dim tb2_H06502 As Decimal = rs.Item("tb2_H06502")
                    Dim tb2_H06503 As Decimal = rs.Item("tb2_H06503")
                    Dim tb2_H06504 As Decimal = rs.Item("tb2_H06504")

                    ' Row 66 is rows 63 + 64 + 65 for each suffix.
                    Dim t66001 As Decimal = tb2_H06301 + tb2_H06401 + tb2_H06501
                    Dim t66002 As Decimal = tb2_H06302 + tb2_H06402 + tb2_H06502
                    Dim t66003 As Decimal = tb2_H06303 + tb2_H06403 + tb2_H06503
                    Dim t66004 As Decimal = tb2_H06304 + tb2_H06404 + tb2_H06504


                    ' These are rows 113 to 115 of 様式21HF13N, which form row 116 and give H113I to
                    ' H115I.
                    Dim tb3_H11301 As Decimal = rs.Item("tb3_H11301")
                    Dim tb3_H11302 As Decimal = rs.Item("tb3_H11302")
                    Dim tb3_H11303 As Decimal = rs.Item("tb3_H11303")
                    Dim tb3_H11304 As Decimal = rs.Item("tb3_H11304")
                    Dim tb3_H11401 As Decimal = rs.Item("tb3_H11401")
                    Dim tb3_H11402 As Decimal = rs.Item("tb3_H11402")
                    Dim tb3_H11403 As Decimal = rs.Item("tb3_H11403")
                    Dim tb3_H11404 As Decimal = rs.Item("tb3_H11404")
                    Dim tb3_H11501 As Decimal = rs.Item("tb3_H11501")
                    Dim tb3_H11502 As Decimal = rs.Item("tb3_H11502")
                    Dim tb3_H11503 As Decimal = rs.Item("tb3_H11503")
                    Dim tb3_H11504 As Decimal = rs.Item("tb3_H11504")

                    ' Row 116 is rows 113 + 114 + 115 for each suffix.
                    Dim t116001 As Decimal = tb3_H11301 + tb3_H11401 + tb3_H11501
                    ' For example, suffix 02 values of 7, 0 and 3 give H11602 = 10.
                    Dim t116002 As Decimal = tb3_H11302 + tb3_H11402 + tb3_H11502
                    Dim t116003 As Decimal = tb3_H11303 + tb3_H11403 + tb3_H11503
                    Dim t116004 As Decimal = tb3_H11304 + tb3_H11404 + tb3_H11504

                    ' These rows 57 to 59 are the 様式21HF12N values from the join. The H057 to H060
                    ' columns read through Refer2 above belong to 様式21HF2N and are separate data.
                    Dim tb2_H05701 As Decimal = rs.Item("tb2_H05701")
                    Dim tb2_H05702 As Decimal = rs.Item("tb2_H05702")
                    Dim tb2_H05703 As Decimal = rs.Item("tb2_H05703")
                    Dim tb2_H05704 As Decimal = rs.Item("tb2_H05704")
                    Dim tb2_H05801 As Decimal = rs.Item("tb2_H05801")
                    Dim tb2_H05802 As Decimal = rs.Item("tb2_H05802")
                    Dim tb2_H05803 As Decimal = rs.Item("tb2_H05803")
                    Dim tb2_H05804 As Decimal = rs.Item("tb2_H05804")
                    Dim tb2_H05901 As Decimal = rs.Item("tb2_H05901")
                    Dim tb2_H05902 As Decimal = rs.Item("tb2_H05902")
                    Dim tb2_H05903 As Decimal = rs.Item("tb2_H05903")
                    Dim tb2_H05904 As Decimal = rs.Item("tb2_H05904")

                    ' H057 + H058 + H059 becomes H060xx of 様式21HF12N.
                    Dim t26008 As Decimal = tb2_H05701 + tb2_H05801 + tb2_H05901
                    Dim t26009 As Decimal = tb2_H05702 + tb2_H05802 + tb2_H05902
                    Dim t26010 As Decimal = tb2_H05703 + tb2_H05803 + tb2_H05903
                    Dim t26011 As Decimal = tb2_H05704 + tb2_H05804 + tb2_H05904

                    ' Both the numerator and the denominator add the same expression from 様式21HF2
                    ' and from 様式21HF2N. Example: numerators 30 and 50 with denominators 100 and
                    ' 100 give 80 / 200 × 100 = 40 for H022I.
                    Dim t16006 As Decimal = Refer2("様式21HF2", "H056I+H057I", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "") + Refer2("様式21HF2N", "H056I+H057I", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "")
                    ' The denominator can reach 0 when the additions and the subtracted H060I
                    ' cancel out. For example, 60 + 40 + 30 + 20 − 150 = 0 in 様式21HF2 together
                    ' with 0 in 様式21HF2N makes H022I 0.
                    Dim t22020 As Decimal = Refer2("様式21HF2", "H056I+H057I+H058I+H059I-H060I", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "") + Refer2("様式21HF2N", "H056I+H057I+H058I+H059I-H060I", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "")

                    ' H022I is computed from the I-column sums of both 様式21HF2 and 様式21HF2N, while
                    ' H02201 to H02204 use only the 様式21HF2N suffix columns, so H022I is not the
                    ' mean of the four suffix rates. Even with a single source, 10/20 and 90/100
                    ' give rates of 50 and 90, but the pooled 100/120 × 100 is about 83.3 before
                    ' rounding.
                    Dim t22022 As Decimal = If(t22020 = 0, 0, cm.Round(t16006 / t22020 * 100, 0, 1))

                    '更新
                    wSQL = "UPDATE 様式21HF1N SET "
                    ' H01001 to H01004 are copied from 様式21HF2N as quoted text, taking whatever
                    ' Refer returns for the same year and codes.
                    wSQL += " H01001 =  " & "'" & Refer("様式21HF2N", "H01001", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "") & "'"
                    ' Each of the four text columns costs its own Refer call with the same where
                    ' condition, and each result is wrapped in single quotes.
                    wSQL += ",H01002 =  " & "'" & Refer("様式21HF2N", "H01002", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "") & "'"
                    wSQL += ",H01003 =  " & "'" & Refer("様式21HF2N", "H01003", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "") & "'"
                    wSQL += ",H01004 =  " & "'" & Refer("様式21HF2N", "H01004", "年度 = '" & wNendo & "' And " & "都道府県番号 = " & wTCD & " And " & "保険者番号 = " & wHCD, "") & "'"
                    ' Row 16 of 様式21HF1N is overwritten with the row 13 to 15 sums computed above,
                    ' so any value stored there before is replaced on every run.
                    wSQL += ",H01601 =  " & t16001
                    wSQL += ",H01602 =  " & t16002
                    wSQL += ",H01603 =  " & t16003
                    wSQL += ",H01604 =  " & t16004
                    ' The row 17 to 19 sums go into the H020 columns, with t17008 to t17011 mapped
                    ' to the suffixes 01 to 04 in order.
                    wSQL += ",H02001 =  " & t17008
                    wSQL += ",H02002 =  " & t17009
                    wSQL += ",H02003 =  " & t17010
                    wSQL += ",H02004 =  " & t17011
                    ' The four suffix rates built from the 様式21HF2N figures are written as
                    ' computed, with 0 wherever a denominator was zero.
                    wSQL += ",H02201 =  " & t22001
                    wSQL += ",H02202 =  " & t22002
                    wSQL += ",H02203 =  " & t22003
                    wSQL += ",H02204 =  " & t22004
                    wSQL += ",H011I =  " & (tb1_H01101 + tb1_H01102 + tb1_H01103 + tb1_H01104)
                    wSQL += ",H012I =  " & (tb1_H01201 + tb1_H01202 + tb1_H01203 + tb1_H01204)
                    wSQL += ",H013I =  " & (tb1_H01301 + tb1_H01302 + tb1_H01303 + tb1_H01304)
                    wSQL += ",H014I =  " & (tb1_H01401 + tb1_H01402 + tb1_H01403 + tb1_H01404)
                    wSQL += ",H015I =  " & (tb1_H01501 + tb1_H01502 + tb1_H01503 + tb1_H01504)
                    wSQL += ",H016I =  " & (t16001 + t16002 + t16003 + t16004)
                    wSQL += ",H017I =  " & (tb1_H01701 + tb1_H01702 + tb1_H01703 + tb1_H01704)
                    wSQL += ",H018I =  " & (tb1_H01801 + tb1_H01802 + tb1_H01803 + tb1_H01804)
                    wSQL += ",H019I =  " & (tb1_H01901 + tb1_H01902 + tb1_H01903 + tb1_H01904)
                    ' Likewise, H020I equals H017I + H018I + H019I as written here, because t17008
                    ' to t17011 are the per-suffix sums of rows 17 to 19.
                    wSQL += ",H020I =  " & (t17008 + t17009 + t17010 + t17011)
                    ' H022I holds the pooled rate, not the sum or the mean of H02201 to H02204.
                    wSQL += ",H022I =  " & (t22022)
                    ' 省令8条 is taken from 基盤 in 算定省令, matched on NENDO, TCD and HCD.
                    wSQL += ",省令8条 =  " & "'" & Refer("算定省令", "基盤", "NENDO = '" & wNendo & "' And " & "TCD = " & wTCD & " And " & "HCD = " & wHCD, "") & "'"

                    ' The row is addressed by the PKSEQ read in the join, so only the row just
                    ' read is changed.
                    wSQL += " where PKSEQ = " & rs.Item("tb1_PKSEQ") & ";"

                    ' Each of the three UPDATE statements runs on its own. If a later one throws,
                    ' the earlier ones for this fund remain applied.
                    db.ExecuteSql(wSQL)


                    '更新
                    wSQL = "UPDATE 様式21HF12N SET "
                    wSQL += " H02601 =  " & t26001
                    wSQL += ",H02602 =  " & t26002
                    wSQL += ",H02603 =  " & t26003
                    wSQL += ",H02604 =  " & t26004
                    ' H05601 to H05604 receive t56 to t59, in that order.
                    wSQL += ",H05601 =  " & t56
                    wSQL += ",H05602 =  " & t57
                    wSQL += ",H05603 =  " & t58
                    wSQL += ",H05604 =  " & t59
                    wSQL += ",H06601 =  " & t66001
                    wSQL += ",H06602 =  " & t66002
                    wSQL += ",H06603 =  " & t66003
                    wSQL += ",H06604 =  " & t66004
                    ' H06001 to H06004 receive the row 57 to 59 sums computed from the joined
                    ' 様式21HF12N row.
                    wSQL += ",H06001 =  " & t26008
                    wSQL += ",H06002 =  " & t26009
                    wSQL += ",H06003 =  " & t26010
                    wSQL += ",H06004 =  " & t26011
                    ' The same identity holds for this table as written in this statement: H026I =
                    ' H023I + H024I + H025I, H056I = H053I + H054I + H055I, H060I = H057I + H058I
                    ' + H059I and H066I = H063I + H064I + H065I.
                    wSQL += ",H023I =  " & (tb2_H02301 + tb2_H02302 + tb2_H02303 + tb2_H02304)
                    wSQL += ",H024I =  " & (tb2_H02401 + tb2_H02402 + tb2_H02403 + tb2_H02404)
                    wSQL += ",H025I =  " & (tb2_H02501 + tb2_H02502 + tb2_H02503 + tb2_H02504)
                    wSQL += ",H026I =  " & (t26001 + t26002 + t26003 + t26004)
                    wSQL += ",H053I =  " & (tb2_H05301 + tb2_H05302 + tb2_H05303 + tb2_H05304)
                    wSQL += ",H054I =  " & (tb2_H05401 + tb2_H05402 + tb2_H05403 + tb2_H05404)
                    wSQL += ",H055I =  " & (tb2_H05501 + tb2_H05502 + tb2_H05503 + tb2_H05504)
                    wSQL += ",H056I =  " & (t56 + t57 + t58 + t59)
                    wSQL += ",H063I =  " & (tb2_H06301 + tb2_H06302 + tb2_H06303 + tb2_H06304)
                    wSQL += ",H064I =  " & (tb2_H06401 + tb2_H06402 + tb2_H06403 + tb2_H06404)
                    wSQL += ",H065I =  " & (tb2_H06501 + tb2_H06502 + tb2_H06503 + tb2_H06504)
                    wSQL += ",H066I =  " & (t66001 + t66002 + t66003 + t66004)
                    wSQL += ",H057I =  " & (tb2_H05701 + tb2_H05702 + tb2_H05703 + tb2_H05704)
                    wSQL += ",H058I =  " & (tb2_H05801 + tb2_H05802 + tb2_H05803 + tb2_H05804)
                    wSQL += ",H059I =  " & (tb2_H05901 + tb2_H05902 + tb2_H05903 + tb2_H05904)
                    wSQL += ",H060I =  " & (t26008 + t26009 + t26010 + t26011)

                    ' tb2_PKSEQ addresses the 様式21HF12N row that was joined to this fund, so only
                    ' that row changes.
                    wSQL += " where PKSEQ = " & rs.Item("tb2_PKSEQ") & ";"

                    ' This statement runs after the 様式21HF1N update for the same fund has already
                    ' been executed.
                    db.ExecuteSql(wSQL)


                    '更新
                    wSQL = "UPDATE 様式21HF13N SET "
                    wSQL += " H09601 =  " & t96001
                    wSQL += ",H09602 =  " & t96002
                    wSQL += ",H09603 =  " & t96003
                    wSQL += ",H09604 =  " & t96004

                    wSQL += ",H11601 =  " & t116001
                    wSQL += ",H11602 =  " & t116002
                    wSQL += ",H11603 =  " & t116003
                    wSQL += ",H11604 =  " & t116004

                    wSQL += ",H093I =  " & (tb3_H09301 + tb3_H09302 + tb3_H09303 + tb3_H09304)
                    wSQL += ",H094I =  " & (tb3_H09401 + tb3_H09402 + tb3_H09403 + tb3_H09404)
                    wSQL += ",H095I =  " & (tb3_H09501 + tb3_H09502 + tb3_H09503 + tb3_H09504)
                    wSQL += ",H096I =  " & (t96001 + t96002 + t96003 + t96004)
                    wSQL += ",H113I =  " & (tb3_H11301 + tb3_H11302 + tb3_H11303 + tb3_H11304)
                    wSQL += ",H114I =  " & (tb3_H11401 + tb3_H11402 + tb3_H11403 + tb3_H11404)
                    wSQL += ",H115I =  " & (tb3_H11501 + tb3_H11502 + tb3_H11503 + tb3_H11504)
                    wSQL += ",H116I =  " & (t116001 + t116002 + t116003 + t116004)

                    ' tb3_PKSEQ addresses the 様式21HF13N row joined to this fund.
                    wSQL += " where PKSEQ = " & rs.Item("tb3_PKSEQ") & ";"

                    ' Once this third statement runs, the fund's three rows have been fully
                    ' recomputed, and the loop moves on to the next joined row.
                    db.ExecuteSql(wSQL)
                End While
            End If

            ' This line is reached only after every row is processed. Any failure is rethrown, so
            ' a normal return always yields True.
            flag = True



        Catch ex As Exception

            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基021F1続更 " & ex.Message, ex)

        Finally
            ' The reader is disposed on both success and failure.
            If rs IsNot Nothing Then rs.Dispose()
        End Try
        ' flag is returned only after the Finally block has disposed of the reader.
        Return flag

    End Function

End Class
