Option Explicit On

Imports System.Data.Odbc

Partial Public Class ClsKousin

    ''' <param name="gikbn1">0=保険者 1=支部連合</param>
    Public Function 基022F4続更(gikbn1 As Integer) As Boolean
        ' Recalculates the weighted columns of 様式22HF4N, 様式22HF42N and 様式22HF43N for year gﾈﾝﾄﾞ
        ' and prefecture gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ. Each weighted value is a rate column times a count column
        ' for the same year, prefecture and insurer. The sums are then written back row by row.
        ' The function returns True or throws; it never returns False.
        Dim Reader As OdbcDataReader = Nothing
        ' Stays False only until the Try block completes. On failure the Catch throws, so the
        ' False value is never returned.
        Dim rtn As Boolean = False

        ' Every column gets a table prefix in its alias. All three tables have PKSEQ and the same
        ' key columns, and Reader.Item looks values up by name.
        Dim strSQL As String = "select "
        ' The three PKSEQ values are the update keys, one per table, for the three UPDATE
        ' statements.
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        ' tb2_PKSEQ is read back only in the WHERE clause of the 様式22HF42N UPDATE near the end of
        ' the loop. If this alias is renamed, that Reader.Item call must change with it. A name
        ' lookup on an alias that is not in the result set raises an exception at run time, and
        ' the Catch turns it into this method's exception.
        strSQL += ",tb2.PKSEQ as tb2_PKSEQ"
        ' tb3_PKSEQ is read back only in the WHERE clause of the 様式22HF43N UPDATE. Because each
        ' table keeps its own PKSEQ, the three rows of one joined record are updated
        ' independently. They are not found again by the year and insurer key.
        strSQL += ",tb3.PKSEQ as tb3_PKSEQ"
        ' Only tb1's copies of 年度, 都道府県番号 and 保険者番号 are selected. The inner joins force tb2 and
        ' tb3 to hold equal values in those columns, so one copy is enough. Every lookup filter in
        ' the loop is built from these three tb1 aliases.
        strSQL += ",tb1.年度 as tb1_年度"
        ' No row with a NULL prefecture or insurer key can reach the loop. The join and WHERE
        ' conditions compare these keys with =, which is never true for NULL. So the Decimal
        ' conversions in the loop never see DBNull for these two keys.
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        ' In mode 0 the WHERE clause compares this column with gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. In mode 1 the
        ' subquery uses it, together with the prefecture, to look up 保険者マスタ through TCD and HCD.
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        ' tb1_H01001 to tb1_H01004 are the four columns that the 様式22HF4N UPDATE fills with text
        ' copied from 様式22HF2N. The suffix 01 to 04 keeps the same category meaning as in every
        ' block below.
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H01004 as tb1_H01004"
        ' The H0910x block of 様式22HF4N is set from tmp1ri to tmp4ri, in suffix order. Each is a
        ' 様式22HF3N rate times a 様式22HF1N count. Suffix 01 receives tmp1ri and suffix 04 receives
        ' tmp4ri.
        strSQL += ",tb1.H09101 as tb1_H09101"
        strSQL += ",tb1.H09102 as tb1_H09102"
        strSQL += ",tb1.H09103 as tb1_H09103"
        strSQL += ",tb1.H09104 as tb1_H09104"
        ' The H0920x block is set from tmp5ri to tmp8ri. These pair rate H088 of 様式22HF3N with
        ' count H013 of 様式22HF1N.
        strSQL += ",tb1.H09201 as tb1_H09201"
        strSQL += ",tb1.H09202 as tb1_H09202"
        strSQL += ",tb1.H09203 as tb1_H09203"
        strSQL += ",tb1.H09204 as tb1_H09204"
        ' The H0930x block is set from tmp17ri to tmp20ri. Each is a four-part sum that also
        ' includes products stored only in the other two tables.
        strSQL += ",tb1.H09301 as tb1_H09301"
        strSQL += ",tb1.H09302 as tb1_H09302"
        strSQL += ",tb1.H09303 as tb1_H09303"
        strSQL += ",tb1.H09304 as tb1_H09304"
        ' The H0940x block is set from tmp21ri to tmp24ri: rate H079 times count H018, both from
        ' the first pair of source tables.
        strSQL += ",tb1.H09401 as tb1_H09401"
        strSQL += ",tb1.H09402 as tb1_H09402"
        strSQL += ",tb1.H09403 as tb1_H09403"
        strSQL += ",tb1.H09404 as tb1_H09404"
        ' The H0950x block is set from tmp25ri to tmp28ri: rate H089 times count H014.
        strSQL += ",tb1.H09501 as tb1_H09501"
        strSQL += ",tb1.H09502 as tb1_H09502"
        strSQL += ",tb1.H09503 as tb1_H09503"
        strSQL += ",tb1.H09504 as tb1_H09504"
        ' The H0960x block is set from tmp37ri to tmp40ri. These are the four-part sums of the
        ' second group of the first half.
        strSQL += ",tb1.H09601 as tb1_H09601"
        strSQL += ",tb1.H09602 as tb1_H09602"
        strSQL += ",tb1.H09603 as tb1_H09603"
        strSQL += ",tb1.H09604 as tb1_H09604"
        ' The H0970x block is set from tmp41ri to tmp44ri: rate H080 times count H019.
        strSQL += ",tb1.H09701 as tb1_H09701"
        strSQL += ",tb1.H09702 as tb1_H09702"
        strSQL += ",tb1.H09703 as tb1_H09703"
        strSQL += ",tb1.H09704 as tb1_H09704"
        ' The H0980x block of this table is set from tmp45ri to tmp48ri. 様式22HF32N also has a
        ' column named H09801, which serves as a rate for tmp9ri. Columns with the same name in
        ' different tables are unrelated here.
        strSQL += ",tb1.H09801 as tb1_H09801"
        strSQL += ",tb1.H09802 as tb1_H09802"
        strSQL += ",tb1.H09803 as tb1_H09803"
        strSQL += ",tb1.H09804 as tb1_H09804"
        ' The H0990x block is set from tmp57ri to tmp60ri, the four-part sums of the third group
        ' of the first half.
        strSQL += ",tb1.H09901 as tb1_H09901"
        strSQL += ",tb1.H09902 as tb1_H09902"
        strSQL += ",tb1.H09903 as tb1_H09903"
        strSQL += ",tb1.H09904 as tb1_H09904"
        ' The H1000x block is set from tmp61ri to tmp64ri, the sums of the three group totals.
        ' 様式22HF32N has its own H10001 to H10004, which are rates read for tmp49ri to tmp52ri and
        ' are not these columns.
        strSQL += ",tb1.H10001 as tb1_H10001"
        strSQL += ",tb1.H10002 as tb1_H10002"
        strSQL += ",tb1.H10003 as tb1_H10003"
        strSQL += ",tb1.H10004 as tb1_H10004"
        ' H091I to H100I are row totals. Each one is the sum of the four suffix columns of its
        ' block, computed from the same Decimal values before they are written. Example: H0910x
        ' values of 60, 30, 10 and 0 give H091I 100.
        strSQL += ",tb1.H091I as tb1_H091I"
        strSQL += ",tb1.H092I as tb1_H092I"
        strSQL += ",tb1.H093I as tb1_H093I"
        strSQL += ",tb1.H094I as tb1_H094I"
        strSQL += ",tb1.H095I as tb1_H095I"
        strSQL += ",tb1.H096I as tb1_H096I"
        strSQL += ",tb1.H097I as tb1_H097I"
        strSQL += ",tb1.H098I as tb1_H098I"
        strSQL += ",tb1.H099I as tb1_H099I"
        strSQL += ",tb1.H100I as tb1_H100I"
        ' 省令8条 is filled from column 基盤 of 算定省令, wrapped in quotes. It is the only tb1 column that
        ' does not come from the weighted calculation or from 様式22HF2N.
        strSQL += ",tb1.省令8条 as tb1_省令8条"
        ' The tb2 columns start with H1120x, H1150x and H1180x. These hold first-half products
        ' whose counts come from 様式22HF12N: tmp9ri to tmp12ri, tmp29ri to tmp32ri and tmp49ri to
        ' tmp52ri.
        strSQL += ",tb2.H11201 as tb2_H11201"
        strSQL += ",tb2.H11202 as tb2_H11202"
        strSQL += ",tb2.H11203 as tb2_H11203"
        strSQL += ",tb2.H11204 as tb2_H11204"
        ' The H1150x block is set from tmp29ri to tmp32ri. 様式22HF13N has a column with the same
        ' name, H11501, which is read as a count for tmp117ri. The two are separate columns in
        ' separate tables.
        strSQL += ",tb2.H11501 as tb2_H11501"
        strSQL += ",tb2.H11502 as tb2_H11502"
        strSQL += ",tb2.H11503 as tb2_H11503"
        strSQL += ",tb2.H11504 as tb2_H11504"
        ' The H1180x block is set from tmp49ri to tmp52ri: rate H100 of 様式22HF32N times count H025
        ' of 様式22HF12N.
        strSQL += ",tb2.H11801 as tb2_H11801"
        strSQL += ",tb2.H11802 as tb2_H11802"
        strSQL += ",tb2.H11803 as tb2_H11803"
        strSQL += ",tb2.H11804 as tb2_H11804"
        ' From H1310x on, the tb2 columns belong to the second half. There the rate columns repeat
        ' those of the first half and only the count columns change. H1310x is set from tmp65ri to
        ' tmp68ri.
        strSQL += ",tb2.H13101 as tb2_H13101"
        strSQL += ",tb2.H13102 as tb2_H13102"
        strSQL += ",tb2.H13103 as tb2_H13103"
        strSQL += ",tb2.H13104 as tb2_H13104"
        ' The H1320x block is set from tmp69ri to tmp72ri: rate H088 of 様式22HF3N times count H053
        ' of 様式22HF12N.
        strSQL += ",tb2.H13201 as tb2_H13201"
        strSQL += ",tb2.H13202 as tb2_H13202"
        strSQL += ",tb2.H13203 as tb2_H13203"
        strSQL += ",tb2.H13204 as tb2_H13204"
        ' H1520x is listed between H1320x and H1330x, the same place it takes in the UPDATE below.
        ' It receives tmp73ri to tmp76ri, whose rates come from 様式22HF32N.
        strSQL += ",tb2.H15201 as tb2_H15201"
        strSQL += ",tb2.H15202 as tb2_H15202"
        strSQL += ",tb2.H15203 as tb2_H15203"
        strSQL += ",tb2.H15204 as tb2_H15204"
        ' The H1330x block is set from tmp81ri to tmp84ri, the four-part sums of the first group
        ' of the second half.
        strSQL += ",tb2.H13301 as tb2_H13301"
        strSQL += ",tb2.H13302 as tb2_H13302"
        strSQL += ",tb2.H13303 as tb2_H13303"
        strSQL += ",tb2.H13304 as tb2_H13304"
        ' The H1340x block is set from tmp85ri to tmp88ri: rate H079 times count H058 of
        ' 様式22HF12N.
        strSQL += ",tb2.H13401 as tb2_H13401"
        strSQL += ",tb2.H13402 as tb2_H13402"
        strSQL += ",tb2.H13403 as tb2_H13403"
        strSQL += ",tb2.H13404 as tb2_H13404"
        ' The H1350x block is set from tmp89ri to tmp92ri: rate H089 times count H054.
        strSQL += ",tb2.H13501 as tb2_H13501"
        strSQL += ",tb2.H13502 as tb2_H13502"
        strSQL += ",tb2.H13503 as tb2_H13503"
        strSQL += ",tb2.H13504 as tb2_H13504"
        ' The H1550x block is set from tmp93ri to tmp96ri: rate H099 of 様式22HF32N times count H064
        ' of 様式22HF12N.
        strSQL += ",tb2.H15501 as tb2_H15501"
        strSQL += ",tb2.H15502 as tb2_H15502"
        strSQL += ",tb2.H15503 as tb2_H15503"
        strSQL += ",tb2.H15504 as tb2_H15504"
        ' The H1360x block is set from tmp101ri to tmp104ri, the four-part sums of the second
        ' group of the second half.
        strSQL += ",tb2.H13601 as tb2_H13601"
        strSQL += ",tb2.H13602 as tb2_H13602"
        strSQL += ",tb2.H13603 as tb2_H13603"
        strSQL += ",tb2.H13604 as tb2_H13604"
        ' The H1370x block is set from tmp105ri to tmp108ri: rate H080 times count H059.
        strSQL += ",tb2.H13701 as tb2_H13701"
        strSQL += ",tb2.H13702 as tb2_H13702"
        strSQL += ",tb2.H13703 as tb2_H13703"
        strSQL += ",tb2.H13704 as tb2_H13704"
        ' The H1380x block is set from tmp109ri to tmp112ri: rate H090 times count H055.
        strSQL += ",tb2.H13801 as tb2_H13801"
        strSQL += ",tb2.H13802 as tb2_H13802"
        strSQL += ",tb2.H13803 as tb2_H13803"
        strSQL += ",tb2.H13804 as tb2_H13804"
        ' The H1580x block is set from tmp113ri to tmp116ri: rate H100 of 様式22HF32N times count
        ' H065 of 様式22HF12N.
        strSQL += ",tb2.H15801 as tb2_H15801"
        strSQL += ",tb2.H15802 as tb2_H15802"
        strSQL += ",tb2.H15803 as tb2_H15803"
        strSQL += ",tb2.H15804 as tb2_H15804"
        ' The H1390x block is set from tmp121ri to tmp124ri, the four-part sums of the third group
        ' of the second half.
        strSQL += ",tb2.H13901 as tb2_H13901"
        strSQL += ",tb2.H13902 as tb2_H13902"
        strSQL += ",tb2.H13903 as tb2_H13903"
        strSQL += ",tb2.H13904 as tb2_H13904"
        ' The H1400x block is set from tmp125ri to tmp128ri, the sums of the three second-half
        ' group totals.
        strSQL += ",tb2.H14001 as tb2_H14001"
        strSQL += ",tb2.H14002 as tb2_H14002"
        strSQL += ",tb2.H14003 as tb2_H14003"
        strSQL += ",tb2.H14004 as tb2_H14004"
        ' H112I to H140I are the row totals of tb2. They are listed in the same order as the
        ' blocks above, with H152I, H155I and H158I placed next to the blocks they total.
        strSQL += ",tb2.H112I as tb2_H112I"
        strSQL += ",tb2.H115I as tb2_H115I"
        strSQL += ",tb2.H118I as tb2_H118I"
        strSQL += ",tb2.H131I as tb2_H131I"
        strSQL += ",tb2.H132I as tb2_H132I"
        strSQL += ",tb2.H152I as tb2_H152I"
        strSQL += ",tb2.H133I as tb2_H133I"
        strSQL += ",tb2.H134I as tb2_H134I"
        strSQL += ",tb2.H135I as tb2_H135I"
        strSQL += ",tb2.H155I as tb2_H155I"
        strSQL += ",tb2.H136I as tb2_H136I"
        strSQL += ",tb2.H137I as tb2_H137I"
        strSQL += ",tb2.H138I as tb2_H138I"
        strSQL += ",tb2.H158I as tb2_H158I"
        strSQL += ",tb2.H139I as tb2_H139I"
        strSQL += ",tb2.H140I as tb2_H140I"
        ' tb3 holds only products whose counts come from 様式22HF13N. H1720x receives tmp13ri to
        ' tmp16ri.
        strSQL += ",tb3.H17201 as tb3_H17201"
        strSQL += ",tb3.H17202 as tb3_H17202"
        strSQL += ",tb3.H17203 as tb3_H17203"
        strSQL += ",tb3.H17204 as tb3_H17204"
        ' The H1750x block is set from tmp33ri to tmp36ri: rate H109 of 様式22HF32N times count H094
        ' of 様式22HF13N.
        strSQL += ",tb3.H17501 as tb3_H17501"
        strSQL += ",tb3.H17502 as tb3_H17502"
        strSQL += ",tb3.H17503 as tb3_H17503"
        strSQL += ",tb3.H17504 as tb3_H17504"
        ' The H1780x block is set from tmp53ri to tmp56ri: rate H110 of 様式22HF32N times count H095
        ' of 様式22HF13N.
        strSQL += ",tb3.H17801 as tb3_H17801"
        strSQL += ",tb3.H17802 as tb3_H17802"
        strSQL += ",tb3.H17803 as tb3_H17803"
        strSQL += ",tb3.H17804 as tb3_H17804"
        ' H1920x, H1950x and H1980x are the second-half counterparts. They are set from tmp77ri to
        ' tmp80ri, tmp97ri to tmp100ri and tmp117ri to tmp120ri, with counts H113, H114 and H115
        ' of 様式22HF13N.
        strSQL += ",tb3.H19201 as tb3_H19201"
        strSQL += ",tb3.H19202 as tb3_H19202"
        strSQL += ",tb3.H19203 as tb3_H19203"
        strSQL += ",tb3.H19204 as tb3_H19204"
        ' The H1950x block is set from tmp97ri to tmp100ri.
        strSQL += ",tb3.H19501 as tb3_H19501"
        strSQL += ",tb3.H19502 as tb3_H19502"
        strSQL += ",tb3.H19503 as tb3_H19503"
        strSQL += ",tb3.H19504 as tb3_H19504"
        ' The H1980x block is set from tmp117ri to tmp120ri.
        strSQL += ",tb3.H19801 as tb3_H19801"
        strSQL += ",tb3.H19802 as tb3_H19802"
        strSQL += ",tb3.H19803 as tb3_H19803"
        strSQL += ",tb3.H19804 as tb3_H19804"
        ' The six tb3 row totals H172I to H198I each add the four suffix columns of one of the six
        ' tb3 blocks above.
        strSQL += ",tb3.H172I as tb3_H172I"
        strSQL += ",tb3.H175I as tb3_H175I"
        strSQL += ",tb3.H178I as tb3_H178I"
        strSQL += ",tb3.H192I as tb3_H192I"
        strSQL += ",tb3.H195I as tb3_H195I"
        strSQL += ",tb3.H198I as tb3_H198I"
        ' 様式22HF4N is the driving table. The WHERE clause below tests only tb1 columns, and tb2
        ' and tb3 are narrowed through the join keys.
        strSQL += " from 様式22HF4N as tb1"
        ' These are inner joins. An insurer must have a matching row in all three summary tables,
        ' or none of its three rows is updated. If one table holds several rows for the same key,
        ' each combination is read. Every one of those PKSEQ rows then gets the same values,
        ' because the values depend only on the key.
        strSQL += " inner join 様式22HF42N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' This join uses the same three key columns as the tb2 join. A year and insurer that has
        ' rows in 様式22HF4N and 様式22HF42N but none in 様式22HF43N is dropped from the result
        ' entirely.
        strSQL += " inner join 様式22HF43N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' The year is quoted and the prefecture is not, matching the way the lookups below write
        ' the same keys.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        ' gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ must be set before the call, because they go straight into the
        ' SQL text. Example: prefecture 13 gives " and  tb1.都道府県番号 =  13 ". In mode 1, an insurer
        ' with no 保険者マスタ row makes the subquery return NULL. NULL = 1 is not true, so that insurer
        ' is left out.
        strSQL += " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " "
        ' gikbn1 is pasted in as a literal, so only one branch can be true. With 0, only insurer
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is selected. With 1, every insurer of the prefecture whose 保険者マスタ.SEL is 1
        ' is selected. Any other value selects no rows, and the function still returns True.
        strSQL += " and  " & _
            "(( " & gikbn1.ToString & " = 0 " & _
            " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" & _
            "  or  ( " & gikbn1.ToString & "= 1 " & _
            " and   (select SEL from 保険者マスタ where TCD =  tb1.都道府県番号 " & _
            " and  HCD = tb1.保険者番号)  = 1)) "

        ' Any exception raised inside reaches callers wrapped in a plain Exception. This includes
        ' an error from db, a failed Date or Decimal conversion, and a Decimal overflow. Callers
        ' that need the original type must inspect InnerException.
        Try
            ' The reader stays open while the UPDATEs run in the loop, so db must allow further
            ' statements while this reader is open. None of the tables read by Refer2 or Refer is
            ' one of the three tables updated, so the results do not depend on row order.
            ' Rerunning gives the same values while the sources stay unchanged.
            Reader = db.ExecuteSql2(strSQL)

            ' With no matching rows, nothing is written and the function still returns True.
            If Reader.HasRows = True Then
                ' Each pass handles one joined row. It makes all lookups first, keeps the results
                ' in local Decimals, and then issues the three UPDATEs. No value carries over from
                ' one pass to the next.
                While Reader.Read() = True
                    ' 年度 is read as a Date and then embedded as text in every lookup filter. A
                    ' lookup matches only where the source table's 年度 accepts that text form. A
                    ' value that cannot convert to Date throws here and aborts the whole run.
                    Dim ct年度 As Date = Reader.Item("tb1_年度")
                    ' The prefecture and insurer keys are read as Decimal and embedded unquoted in
                    ' the filters, so the key columns of the source tables must be numeric.
                    Dim ctTODOFUKEN As Decimal = Reader.Item("tb1_都道府県番号")
                    ' Decimal keys are embedded without quotes. Example: insurer 4501 gives the
                    ' text "And 保険者番号 = 4501".
                    Dim ctHOKENJYA As Decimal = Reader.Item("tb1_保険者番号")

                    ' Each weighted value is the rate from 様式22HF3N times the count from 様式22HF1N,
                    ' both keyed by the current row's year, prefecture and insurer. Example: a
                    ' rate of 0.25 and a count of 240 give tmp1ri 60. The product is assigned to
                    ' Decimal, so whatever Refer2 returns must convert to a number. Each row makes
                    ' 192 Refer2 calls and 5 Refer calls, so run time grows with the number of
                    ' selected insurers.
                    Dim tmp1ri As Decimal = Refer2("様式22HF3N", "H07801", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF1N", "H01701", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Each call rebuilds the same filter text. VB turns a Date with a midnight
                    ' time into its short date text, so the year part of the filter depends on the
                    ' current culture's date format. Suffix 02 pairs rate H07802 with count
                    ' H01702. Example: 0.5 and 60 give tmp2ri 30.
                    Dim tmp2ri As Decimal = Refer2("様式22HF3N", "H07802", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF1N", "H01702", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Suffix 03 pairs rate H07803 with count H01703, and the result goes to
                    ' H09103.
                    Dim tmp3ri As Decimal = Refer2("様式22HF3N", "H07803", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF1N", "H01703", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Suffix 04 pairs rate H07804 with count H01704, and the result goes to
                    ' H09104.
                    Dim tmp4ri As Decimal = Refer2("様式22HF3N", "H07804", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF1N", "H01704", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' The second part pairs the 様式22HF3N rate H088 with count H013 of 様式22HF1N.
                    ' The count column number does not follow the rate column number, so each pair
                    ' must be changed as a pair.
                    Dim tmp5ri As Decimal = Refer2("様式22HF3N", "H08801", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF1N", "H01301", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Suffix 02 of the H088 and H013 pair. The result goes to H09202 of 様式22HF4N
                    ' and is part of tmp18ri.
                    Dim tmp6ri As Decimal = Refer2("様式22HF3N", "H08802", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF1N", "H01302", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Suffix 03 of the H088 and H013 pair. The result goes to H09203 and is part
                    ' of tmp19ri.
                    Dim tmp7ri As Decimal = Refer2("様式22HF3N", "H08803", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF1N", "H01303", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Suffix 04 of the H088 and H013 pair. The result goes to H09204 and is part
                    ' of tmp20ri.
                    Dim tmp8ri As Decimal = Refer2("様式22HF3N", "H08804", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF1N", "H01304", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' The third part takes the rate from 様式22HF32N and the count from 様式22HF12N.
                    ' These products are written only to 様式22HF42N, yet they are part of tmp17ri
                    ' to tmp20ri.
                    Dim tmp9ri As Decimal = Refer2("様式22HF32N", "H09801", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF12N", "H02301", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Rate H09802 of 様式22HF32N times count H02302 of 様式22HF12N. The result goes to
                    ' 様式22HF42N.H11202 and is part of tmp18ri.
                    Dim tmp10ri As Decimal = Refer2("様式22HF32N", "H09802", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF12N", "H02302", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Suffix 03 of the 様式22HF32N and 様式22HF12N pair. The result goes to
                    ' 様式22HF42N.H11203.
                    Dim tmp11ri As Decimal = Refer2("様式22HF32N", "H09803", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF12N", "H02303", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Suffix 04 of the same pair. The result goes to 様式22HF42N.H11204.
                    Dim tmp12ri As Decimal = Refer2("様式22HF32N", "H09804", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF12N", "H02304", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    ' The fourth part pairs 様式22HF32N with 様式22HF13N. These products are written
                    ' only to 様式22HF43N, yet they are part of tmp17ri to tmp20ri.
                    Dim tmp13ri As Decimal = Refer2("様式22HF32N", "H10801", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF13N", "H09301", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Count H09302 is a column of 様式22HF13N, not the H09302 of 様式22HF4N that
                    ' receives tmp18ri. The result goes to 様式22HF43N.H17202.
                    Dim tmp14ri As Decimal = Refer2("様式22HF32N", "H10802", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF13N", "H09302", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Suffix 03 of the 様式22HF32N and 様式22HF13N pair. The result goes to
                    ' 様式22HF43N.H17203.
                    Dim tmp15ri As Decimal = Refer2("様式22HF32N", "H10803", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF13N", "H09303", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Suffix 04 of the same pair. The result goes to 様式22HF43N.H17204.
                    Dim tmp16ri As Decimal = Refer2("様式22HF32N", "H10804", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF13N", "H09304", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    ' The four weighted parts of one category are added per column suffix. Suffix
                    ' 01 adds to 01, and so on to 04. The rate, count and target columns must keep
                    ' the same suffix, or categories get mixed. Example: tmp1ri 60, tmp5ri 20,
                    ' tmp9ri 15 and tmp13ri 5 give tmp17ri 100.
                    Dim tmp17ri As Decimal = tmp1ri + tmp5ri + tmp9ri + tmp13ri
                    ' Suffix 02 total. It adds one product from each of the four source pairs: 3N
                    ' with 1N (twice), 32N with 12N, and 32N with 13N.
                    Dim tmp18ri As Decimal = tmp2ri + tmp6ri + tmp10ri + tmp14ri
                    ' Suffix 03 total, built the same way.
                    Dim tmp19ri As Decimal = tmp3ri + tmp7ri + tmp11ri + tmp15ri
                    ' Suffix 04 total. Decimal addition raises an OverflowException instead of
                    ' wrapping, so an extreme sum aborts the run through the Catch.
                    Dim tmp20ri As Decimal = tmp4ri + tmp8ri + tmp12ri + tmp16ri

                    ' The second group moves each rate column up by one: H079, H089, H099 and
                    ' H109. The counts become H018, H014, H024 and H094. The layout of four parts
                    ' by four categories is unchanged.
                    Dim tmp21ri As Decimal = Refer2("様式22HF3N", "H07901", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF1N", "H01801", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Suffix 02 of rate H079 times count H018. The result goes to H09402.
                    Dim tmp22ri As Decimal = Refer2("様式22HF3N", "H07902", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF1N", "H01802", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp23ri As Decimal = Refer2("様式22HF3N", "H07903", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF1N", "H01803", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp24ri As Decimal = Refer2("様式22HF3N", "H07904", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF1N", "H01804", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Rate H089 is paired with count H014, again one column number apart instead
                    ' of matching. Example: 0.2 and 150 give tmp25ri 30, written to H09501.
                    Dim tmp25ri As Decimal = Refer2("様式22HF3N", "H08901", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF1N", "H01401", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp26ri As Decimal = Refer2("様式22HF3N", "H08902", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF1N", "H01402", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp27ri As Decimal = Refer2("様式22HF3N", "H08903", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF1N", "H01403", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp28ri As Decimal = Refer2("様式22HF3N", "H08904", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF1N", "H01404", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Rate H099 of 様式22HF32N times count H024 of 様式22HF12N. The result goes to
                    ' 様式22HF42N.H11501 and is part of tmp37ri.
                    Dim tmp29ri As Decimal = Refer2("様式22HF32N", "H09901", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "") * _
                                      Refer2("様式22HF12N", "H02401", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp30ri As Decimal = Refer2("様式22HF32N", "H09902", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "") * _
                                      Refer2("様式22HF12N", "H02402", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp31ri As Decimal = Refer2("様式22HF32N", "H09903", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "") * _
                                      Refer2("様式22HF12N", "H02403", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp32ri As Decimal = Refer2("様式22HF32N", "H09904", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "") * _
                                      Refer2("様式22HF12N", "H02404", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Count H09401 is a 様式22HF13N column, unrelated to H09401 of 様式22HF4N, which
                    ' receives tmp21ri. The result goes to 様式22HF43N.H17501.
                    Dim tmp33ri As Decimal = Refer2("様式22HF32N", "H10901", "年度 = '" & ct年度 & "' " & _
                                            "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                            "And 保険者番号 = " & ctHOKENJYA, "") * _
                                        Refer2("様式22HF13N", "H09401", "年度 = '" & ct年度 & "' " & _
                                            "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                            "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp34ri As Decimal = Refer2("様式22HF32N", "H10902", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF13N", "H09402", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp35ri As Decimal = Refer2("様式22HF32N", "H10903", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF13N", "H09403", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp36ri As Decimal = Refer2("様式22HF32N", "H10904", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF13N", "H09404", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Same four-way sum per category as tmp17ri, giving H0960x of 様式22HF4N.
                    Dim tmp37ri As Decimal = tmp21ri + tmp25ri + tmp29ri + tmp33ri
                    ' Suffix 02 total for the second group. Example: 12, 8, 4 and 1 give tmp38ri
                    ' 25, written to H09602.
                    Dim tmp38ri As Decimal = tmp22ri + tmp26ri + tmp30ri + tmp34ri
                    Dim tmp39ri As Decimal = tmp23ri + tmp27ri + tmp31ri + tmp35ri
                    Dim tmp40ri As Decimal = tmp24ri + tmp28ri + tmp32ri + tmp36ri

                    ' The third group uses rates H080, H090, H100 and H110 with counts H019, H015,
                    ' H025 and H095.
                    Dim tmp41ri As Decimal = Refer2("様式22HF3N", "H08001", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF1N", "H01901", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Suffix 02 of rate H080 times count H019. The result goes to H09702.
                    Dim tmp42ri As Decimal = Refer2("様式22HF3N", "H08002", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF1N", "H01902", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp43ri As Decimal = Refer2("様式22HF3N", "H08003", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF1N", "H01903", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp44ri As Decimal = Refer2("様式22HF3N", "H08004", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "") * _
                                           Refer2("様式22HF1N", "H01904", "年度 = '" & ct年度 & "' " & _
                                               "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                               "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Rate H090 is paired with count H015. The result goes to H09801 of 様式22HF4N
                    ' and is part of tmp57ri.
                    Dim tmp45ri As Decimal = Refer2("様式22HF3N", "H09001", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "") * _
                                          Refer2("様式22HF1N", "H01501", "年度 = '" & ct年度 & "' " & _
                                              "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                              "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp46ri As Decimal = Refer2("様式22HF3N", "H09002", "年度 = '" & ct年度 & "' " & _
                                           "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                           "And 保険者番号 = " & ctHOKENJYA, "") * _
                                       Refer2("様式22HF1N", "H01502", "年度 = '" & ct年度 & "' " & _
                                           "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                           "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp47ri As Decimal = Refer2("様式22HF3N", "H09003", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "") * _
                                      Refer2("様式22HF1N", "H01503", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp48ri As Decimal = Refer2("様式22HF3N", "H09004", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "") * _
                                      Refer2("様式22HF1N", "H01504", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Rate H10001 comes from 様式22HF32N, not from 様式22HF4N's H10001, which receives
                    ' tmp61ri. The count is H02501 of 様式22HF12N. The result goes to
                    ' 様式22HF42N.H11801.
                    Dim tmp49ri As Decimal = Refer2("様式22HF32N", "H10001", "年度 = '" & ct年度 & "' " & _
                                           "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                           "And 保険者番号 = " & ctHOKENJYA, "") * _
                                       Refer2("様式22HF12N", "H02501", "年度 = '" & ct年度 & "' " & _
                                           "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                           "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp50ri As Decimal = Refer2("様式22HF32N", "H10002", "年度 = '" & ct年度 & "' " & _
                                           "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                           "And 保険者番号 = " & ctHOKENJYA, "") * _
                                       Refer2("様式22HF12N", "H02502", "年度 = '" & ct年度 & "' " & _
                                           "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                           "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp51ri As Decimal = Refer2("様式22HF32N", "H10003", "年度 = '" & ct年度 & "' " & _
                                           "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                           "And 保険者番号 = " & ctHOKENJYA, "") * _
                                       Refer2("様式22HF12N", "H02503", "年度 = '" & ct年度 & "' " & _
                                           "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                           "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp52ri As Decimal = Refer2("様式22HF32N", "H10004", "年度 = '" & ct年度 & "' " & _
                                           "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                           "And 保険者番号 = " & ctHOKENJYA, "") * _
                                       Refer2("様式22HF12N", "H02504", "年度 = '" & ct年度 & "' " & _
                                           "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                           "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Rate H110 of 様式22HF32N times count H095 of 様式22HF13N. The 13N column H09501
                    ' is unrelated to 様式22HF4N.H09501. The result goes to 様式22HF43N.H17801.
                    Dim tmp53ri As Decimal = Refer2("様式22HF32N", "H11001", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "") * _
                                      Refer2("様式22HF13N", "H09501", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp54ri As Decimal = Refer2("様式22HF32N", "H11002", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "") * _
                                      Refer2("様式22HF13N", "H09502", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp55ri As Decimal = Refer2("様式22HF32N", "H11003", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "") * _
                                      Refer2("様式22HF13N", "H09503", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp56ri As Decimal = Refer2("様式22HF32N", "H11004", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "") * _
                                      Refer2("様式22HF13N", "H09504", "年度 = '" & ct年度 & "' " & _
                                          "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                          "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Same four-way sum per category, giving H0990x of 様式22HF4N.
                    Dim tmp57ri As Decimal = tmp41ri + tmp45ri + tmp49ri + tmp53ri
                    ' Suffix 02 total for the third group, written to H09902.
                    Dim tmp58ri As Decimal = tmp42ri + tmp46ri + tmp50ri + tmp54ri
                    Dim tmp59ri As Decimal = tmp43ri + tmp47ri + tmp51ri + tmp55ri
                    Dim tmp60ri As Decimal = tmp44ri + tmp48ri + tmp52ri + tmp56ri

                    ' Adds the three group totals per category. Example: 100 plus 40 plus 10 gives
                    ' tmp61ri 150.
                    Dim tmp61ri As Decimal = tmp17ri + tmp37ri + tmp57ri
                    ' Suffix 02 grand total of the first half. It covers all twelve suffix-02
                    ' products of tmp1ri to tmp60ri. Example: 30, 25 and 5 give 60, written to
                    ' H10002.
                    Dim tmp62ri As Decimal = tmp18ri + tmp38ri + tmp58ri
                    Dim tmp63ri As Decimal = tmp19ri + tmp39ri + tmp59ri
                    Dim tmp64ri As Decimal = tmp20ri + tmp40ri + tmp60ri

                    ' The second half reuses exactly the same rate columns as tmp1ri to tmp60ri.
                    ' For example, tmp65ri uses the rate of tmp1ri, H07801. Only the count columns
                    ' change, now coming from 様式22HF12N (H053 to H065) and 様式22HF13N (H113 to
                    ' H115). None of the values from tmp65ri on are written to 様式22HF4N.
                    Dim tmp65ri As Decimal = Refer2("様式22HF3N", "H07801", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05701", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Same rate H07802 as tmp2ri, read again with the same filter. Only the count
                    ' changes, to H05702 of 様式22HF12N. Changing a rate column therefore means
                    ' changing it in both halves.
                    Dim tmp66ri As Decimal = Refer2("様式22HF3N", "H07802", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05702", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp67ri As Decimal = Refer2("様式22HF3N", "H07803", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05703", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp68ri As Decimal = Refer2("様式22HF3N", "H07804", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05704", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Rate H088 returns here with count H053 of 様式22HF12N, where the first half
                    ' used H013 of 様式22HF1N. The result goes to 様式22HF42N.H13201.
                    Dim tmp69ri As Decimal = Refer2("様式22HF3N", "H08801", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05301", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp70ri As Decimal = Refer2("様式22HF3N", "H08802", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05302", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp71ri As Decimal = Refer2("様式22HF3N", "H08803", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05303", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp72ri As Decimal = Refer2("様式22HF3N", "H08804", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05304", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Same 様式22HF32N rate as tmp9ri, now with count H063 of 様式22HF12N. The result
                    ' goes to 様式22HF42N.H15201.
                    Dim tmp73ri As Decimal = Refer2("様式22HF32N", "H09801", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06301", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp74ri As Decimal = Refer2("様式22HF32N", "H09802", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06302", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp75ri As Decimal = Refer2("様式22HF32N", "H09803", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06303", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp76ri As Decimal = Refer2("様式22HF32N", "H09804", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06304", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Same rate as tmp13ri, now with count H113 of 様式22HF13N. The result goes only
                    ' to 様式22HF43N.H19201.
                    Dim tmp77ri As Decimal = Refer2("様式22HF32N", "H10801", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11301", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp78ri As Decimal = Refer2("様式22HF32N", "H10802", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11302", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp79ri As Decimal = Refer2("様式22HF32N", "H10803", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11303", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp80ri As Decimal = Refer2("様式22HF32N", "H10804", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11304", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Four-way sum for the first group of the second half, written to H1330x of
                    ' 様式22HF42N.
                    Dim tmp81ri As Decimal = tmp65ri + tmp69ri + tmp73ri + tmp77ri
                    ' Suffix 02 total of the first second-half group. Example: 20, 10, 6 and 4
                    ' give tmp82ri 40, written to 様式22HF42N.H13302.
                    Dim tmp82ri As Decimal = tmp66ri + tmp70ri + tmp74ri + tmp78ri
                    Dim tmp83ri As Decimal = tmp67ri + tmp71ri + tmp75ri + tmp79ri
                    Dim tmp84ri As Decimal = tmp68ri + tmp72ri + tmp76ri + tmp80ri

                    ' The rates repeat those of tmp21ri to tmp36ri. The counts come from H058,
                    ' H054 and H064 of 様式22HF12N and H114 of 様式22HF13N.
                    Dim tmp85ri As Decimal = Refer2("様式22HF3N", "H07901", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05801", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Rate H07902 again, as in tmp22ri, with count H05802 of 様式22HF12N. The result
                    ' goes to 様式22HF42N.H13402.
                    Dim tmp86ri As Decimal = Refer2("様式22HF3N", "H07902", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05802", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp87ri As Decimal = Refer2("様式22HF3N", "H07903", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05803", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp88ri As Decimal = Refer2("様式22HF3N", "H07904", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05804", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Rate H089 with count H054. The result goes to 様式22HF42N.H13501.
                    Dim tmp89ri As Decimal = Refer2("様式22HF3N", "H08901", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05401", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp90ri As Decimal = Refer2("様式22HF3N", "H08902", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05402", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp91ri As Decimal = Refer2("様式22HF3N", "H08903", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05403", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp92ri As Decimal = Refer2("様式22HF3N", "H08904", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05404", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Same rate as tmp29ri, now with count H064. The result goes to
                    ' 様式22HF42N.H15501.
                    Dim tmp93ri As Decimal = Refer2("様式22HF32N", "H09901", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06401", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp94ri As Decimal = Refer2("様式22HF32N", "H09902", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06402", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp95ri As Decimal = Refer2("様式22HF32N", "H09903", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06403", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp96ri As Decimal = Refer2("様式22HF32N", "H09904", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06404", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Same rate as tmp33ri, now with count H114 of 様式22HF13N. The result goes to
                    ' 様式22HF43N.H19501.
                    Dim tmp97ri As Decimal = Refer2("様式22HF32N", "H10901", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11401", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp98ri As Decimal = Refer2("様式22HF32N", "H10902", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11402", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp99ri As Decimal = Refer2("様式22HF32N", "H10903", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11403", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp100ri As Decimal = Refer2("様式22HF32N", "H10904", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11404", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Four-way sum written to H1360x of 様式22HF42N.
                    Dim tmp101ri As Decimal = tmp85ri + tmp89ri + tmp93ri + tmp97ri
                    ' Suffix 02 total of the second second-half group, written to
                    ' 様式22HF42N.H13602.
                    Dim tmp102ri As Decimal = tmp86ri + tmp90ri + tmp94ri + tmp98ri
                    Dim tmp103ri As Decimal = tmp87ri + tmp91ri + tmp95ri + tmp99ri
                    Dim tmp104ri As Decimal = tmp88ri + tmp92ri + tmp96ri + tmp100ri

                    ' The rates repeat those of tmp41ri to tmp56ri. The counts come from H059,
                    ' H055 and H065 of 様式22HF12N and H115 of 様式22HF13N.
                    Dim tmp105ri As Decimal = Refer2("様式22HF3N", "H08001", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05901", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Rate H08002 again, as in tmp42ri, with count H05902. The result goes to
                    ' 様式22HF42N.H13702.
                    Dim tmp106ri As Decimal = Refer2("様式22HF3N", "H08002", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05902", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp107ri As Decimal = Refer2("様式22HF3N", "H08003", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05903", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp108ri As Decimal = Refer2("様式22HF3N", "H08004", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05904", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Rate H090 with count H055. The result goes to 様式22HF42N.H13801.
                    Dim tmp109ri As Decimal = Refer2("様式22HF3N", "H09001", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05501", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp110ri As Decimal = Refer2("様式22HF3N", "H09002", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05502", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp111ri As Decimal = Refer2("様式22HF3N", "H09003", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05503", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp112ri As Decimal = Refer2("様式22HF3N", "H09004", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H05504", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Same rate as tmp49ri, now with count H065. The result goes to
                    ' 様式22HF42N.H15801.
                    Dim tmp113ri As Decimal = Refer2("様式22HF32N", "H10001", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06501", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp114ri As Decimal = Refer2("様式22HF32N", "H10002", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06502", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp115ri As Decimal = Refer2("様式22HF32N", "H10003", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06503", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp116ri As Decimal = Refer2("様式22HF32N", "H10004", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF12N", "H06504", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Count H11501 here is a 様式22HF13N column, not 様式22HF42N.H11501, which
                    ' receives tmp29ri. The result goes to 様式22HF43N.H19801.
                    Dim tmp117ri As Decimal = Refer2("様式22HF32N", "H11001", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11501", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp118ri As Decimal = Refer2("様式22HF32N", "H11002", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11502", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp119ri As Decimal = Refer2("様式22HF32N", "H11003", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11503", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    Dim tmp120ri As Decimal = Refer2("様式22HF32N", "H11004", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "") * _
                                            Refer2("様式22HF13N", "H11504", "年度 = '" & ct年度 & "' " & _
                                                "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                "And 保険者番号 = " & ctHOKENJYA, "")

                    ' Four-way sum written to H1390x of 様式22HF42N.
                    Dim tmp121ri As Decimal = tmp105ri + tmp109ri + tmp113ri + tmp117ri
                    ' Suffix 02 total of the third second-half group, written to 様式22HF42N.H13902.
                    Dim tmp122ri As Decimal = tmp106ri + tmp110ri + tmp114ri + tmp118ri
                    Dim tmp123ri As Decimal = tmp107ri + tmp111ri + tmp115ri + tmp119ri
                    Dim tmp124ri As Decimal = tmp108ri + tmp112ri + tmp116ri + tmp120ri

                    ' Second-half equivalent of tmp61ri to tmp64ri, written to H1400x of
                    ' 様式22HF42N.
                    Dim tmp125ri As Decimal = tmp81ri + tmp101ri + tmp121ri
                    ' Suffix 02 grand total of the second half. Example: 40, 25 and 15 give
                    ' tmp126ri 80, written to 様式22HF42N.H14002.
                    Dim tmp126ri As Decimal = tmp82ri + tmp102ri + tmp122ri
                    Dim tmp127ri As Decimal = tmp83ri + tmp103ri + tmp123ri
                    Dim tmp128ri As Decimal = tmp84ri + tmp104ri + tmp124ri

                    ' strSQL is reused for each UPDATE, so the select text is gone by now. The
                    ' open reader already holds the result set it needs.
                    strSQL = "UPDATE 様式22HF4N SET "
                    ' H01001 to H01004 are copied as quoted text from 様式22HF2N with Refer, not
                    ' with Refer2. They are copied unchanged, not weighted.
                    strSQL += " H01001 =  '" & Refer("様式22HF2N", "H01001", "年度 = '" & ct年度 & "' " & _
                                                  "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                  "And 保険者番号 = " & ctHOKENJYA, "") & "'"
                    ' The value from Refer is placed between single quotes as it stands.
                    strSQL += ",H01002 =  '" & Refer("様式22HF2N", "H01002", "年度 = '" & ct年度 & "' " & _
                                                  "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                  "And 保険者番号 = " & ctHOKENJYA, "") & "'"
                    ' Same copy for suffix 03, with the same filter as the other three.
                    strSQL += ",H01003 =  '" & Refer("様式22HF2N", "H01003", "年度 = '" & ct年度 & "' " & _
                                                  "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                  "And 保険者番号 = " & ctHOKENJYA, "") & "'"
                    ' Suffix 04 copy. These four columns, 省令8条 and the PKSEQ filter are the only
                    ' parts of this statement that do not come from the computed Decimals.
                    strSQL += ",H01004 =  '" & Refer("様式22HF2N", "H01004", "年度 = '" & ct年度 & "' " & _
                                                  "And 都道府県番号 = " & ctTODOFUKEN & " " & _
                                                  "And 保険者番号 = " & ctHOKENJYA, "") & "'"
                    ' The Decimal values are turned into SQL text by string concatenation, which
                    ' uses the current culture's number format. They are written unquoted as
                    ' numeric literals.
                    strSQL += ",H09101 =  " & tmp1ri
                    ' The columns are written in suffix order 01 to 04, so tmp2ri lands in the 02
                    ' column.
                    strSQL += ",H09102 =  " & tmp2ri
                    strSQL += ",H09103 =  " & tmp3ri
                    strSQL += ",H09104 =  " & tmp4ri
                    ' H0920x receives the H088 by H013 products on their own, before they are
                    ' added into tmp17ri to tmp20ri.
                    strSQL += ",H09201 =  " & tmp5ri
                    strSQL += ",H09202 =  " & tmp6ri
                    strSQL += ",H09203 =  " & tmp7ri
                    strSQL += ",H09204 =  " & tmp8ri
                    ' H0930x is not the sum of the two columns of this table written above it.
                    ' tmp17ri to tmp20ri also include tmp9ri to tmp16ri, which are stored only in
                    ' 様式22HF42N.H1120x and 様式22HF43N.H1720x. Example: with 60, 20, 15 and 5 this
                    ' writes 100, while H0910x and H0920x hold only 80.
                    strSQL += ",H09301 =  " & tmp17ri
                    strSQL += ",H09302 =  " & tmp18ri
                    strSQL += ",H09303 =  " & tmp19ri
                    strSQL += ",H09304 =  " & tmp20ri
                    ' H0940x and H0950x store the individual parts of the second group. H0960x
                    ' below stores their four-part sum.
                    strSQL += ",H09401 =  " & tmp21ri
                    strSQL += ",H09402 =  " & tmp22ri
                    strSQL += ",H09403 =  " & tmp23ri
                    strSQL += ",H09404 =  " & tmp24ri
                    ' H0950x receives tmp25ri to tmp28ri, the H089 by H014 products.
                    strSQL += ",H09501 =  " & tmp25ri
                    strSQL += ",H09502 =  " & tmp26ri
                    strSQL += ",H09503 =  " & tmp27ri
                    strSQL += ",H09504 =  " & tmp28ri
                    ' As with H0930x, tmp37ri to tmp40ri include tmp29ri to tmp36ri, which are
                    ' stored only in 様式22HF42N.H1150x and 様式22HF43N.H1750x. Row-wise checks inside
                    ' this table alone will not add up.
                    strSQL += ",H09601 =  " & tmp37ri
                    strSQL += ",H09602 =  " & tmp38ri
                    strSQL += ",H09603 =  " & tmp39ri
                    strSQL += ",H09604 =  " & tmp40ri
                    ' H0970x and H0980x store the individual parts of the third group.
                    strSQL += ",H09701 =  " & tmp41ri
                    strSQL += ",H09702 =  " & tmp42ri
                    strSQL += ",H09703 =  " & tmp43ri
                    strSQL += ",H09704 =  " & tmp44ri
                    ' H0980x receives tmp45ri to tmp48ri, the H090 by H015 products.
                    strSQL += ",H09801 =  " & tmp45ri
                    strSQL += ",H09802 =  " & tmp46ri
                    strSQL += ",H09803 =  " & tmp47ri
                    strSQL += ",H09804 =  " & tmp48ri
                    ' As with H0930x, tmp57ri to tmp60ri include tmp49ri to tmp56ri, which are
                    ' stored only in 様式22HF42N.H1180x and 様式22HF43N.H1780x.
                    strSQL += ",H09901 =  " & tmp57ri
                    strSQL += ",H09902 =  " & tmp58ri
                    strSQL += ",H09903 =  " & tmp59ri
                    strSQL += ",H09904 =  " & tmp60ri
                    ' Per category column, H1000x equals H0930x plus H0960x plus H0990x. Example:
                    ' 100, 40 and 10 give 150.
                    strSQL += ",H10001 =  " & tmp61ri
                    strSQL += ",H10002 =  " & tmp62ri
                    strSQL += ",H10003 =  " & tmp63ri
                    strSQL += ",H10004 =  " & tmp64ri
                    ' The row total is computed here from the four Decimals instead of being read
                    ' back. Example: 60, 30, 10 and 0 give 100.
                    strSQL += ",H091I =  " & (tmp1ri + tmp2ri + tmp3ri + tmp4ri)
                    ' Row total of H0920x, from tmp5ri to tmp8ri.
                    strSQL += ",H092I =  " & (tmp5ri + tmp6ri + tmp7ri + tmp8ri)
                    ' Row total of the per-category sums. Example: tmp17ri to tmp20ri of 100, 80,
                    ' 50 and 20 give H093I 250.
                    strSQL += ",H093I =  " & (tmp17ri + tmp18ri + tmp19ri + tmp20ri)
                    ' Row total of H0940x. The parenthesized sums are added as Decimals before
                    ' concatenation, so the SQL receives one number.
                    strSQL += ",H094I =  " & (tmp21ri + tmp22ri + tmp23ri + tmp24ri)
                    strSQL += ",H095I =  " & (tmp25ri + tmp26ri + tmp27ri + tmp28ri)
                    ' Row total of the second-group sums. Example: 40, 25, 15 and 10 give H096I
                    ' 90.
                    strSQL += ",H096I =  " & (tmp37ri + tmp38ri + tmp39ri + tmp40ri)
                    strSQL += ",H097I =  " & (tmp41ri + tmp42ri + tmp43ri + tmp44ri)
                    strSQL += ",H098I =  " & (tmp45ri + tmp46ri + tmp47ri + tmp48ri)
                    ' Row total of the third-group sums. Example: 10, 5, 10 and 5 give H099I 30.
                    strSQL += ",H099I =  " & (tmp57ri + tmp58ri + tmp59ri + tmp60ri)
                    ' Each per-category value here is the sum of the same values behind H093I,
                    ' H096I and H099I. So H100I always equals H093I plus H096I plus H099I.
                    ' Example: 250 plus 90 plus 30 gives 370.
                    strSQL += ",H100I =  " & (tmp61ri + tmp62ri + tmp63ri + tmp64ri)
                    ' 算定省令 is keyed by NENDO, TCD and HCD rather than by 年度, 都道府県番号 and 保険者番号. It
                    ' gets the same year, prefecture and insurer values, and its 基盤 value is
                    ' stored as quoted text.
                    strSQL += ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & ct年度 & "' " & _
                                                  "And TCD = " & ctTODOFUKEN & " " & _
                                                  "And HCD = " & ctHOKENJYA, "") & "'"
                    ' The row is addressed by the PKSEQ read from the join, not by the year and
                    ' insurer key. So only the joined row is changed, even if other rows share the
                    ' key.
                    strSQL += " where PKSEQ = " & Reader.Item("tb1_PKSEQ") & ";"
                    ' The three UPDATEs run as separate statements, and no transaction is opened
                    ' here. An exception after this one ends the loop with this row's 様式22HF42N
                    ' and 様式22HF43N not yet written. Earlier rows keep their new values.
                    db.ExecuteSql(strSQL)

                    ' 様式22HF42N receives three kinds of values. First, the products whose count
                    ' came from 様式22HF12N in the first half: tmp9ri to tmp12ri, tmp29ri to tmp32ri
                    ' and tmp49ri to tmp52ri. Second, most products of the second half. Third, the
                    ' category totals of the second half.
                    strSQL = "UPDATE 様式22HF42N SET "
                    ' This statement holds only unquoted numeric literals and the PKSEQ filter.
                    ' Nothing in it is copied from another table.
                    strSQL += " H11201 =  " & tmp9ri
                    strSQL += ",H11202 =  " & tmp10ri
                    strSQL += ",H11203 =  " & tmp11ri
                    strSQL += ",H11204 =  " & tmp12ri
                    ' tmp29ri to tmp32ri are parts of tmp37ri to tmp40ri, which this table does
                    ' not store.
                    strSQL += ",H11501 =  " & tmp29ri
                    strSQL += ",H11502 =  " & tmp30ri
                    strSQL += ",H11503 =  " & tmp31ri
                    strSQL += ",H11504 =  " & tmp32ri
                    ' tmp49ri to tmp52ri are parts of tmp57ri to tmp60ri.
                    strSQL += ",H11801 =  " & tmp49ri
                    strSQL += ",H11802 =  " & tmp50ri
                    strSQL += ",H11803 =  " & tmp51ri
                    strSQL += ",H11804 =  " & tmp52ri
                    ' The second half starts here. H1310x holds the rate H078 products with count
                    ' H057 of 様式22HF12N.
                    strSQL += ",H13101 =  " & tmp65ri
                    strSQL += ",H13102 =  " & tmp66ri
                    strSQL += ",H13103 =  " & tmp67ri
                    strSQL += ",H13104 =  " & tmp68ri
                    ' H1320x holds the rate H088 products with count H053.
                    strSQL += ",H13201 =  " & tmp69ri
                    strSQL += ",H13202 =  " & tmp70ri
                    strSQL += ",H13203 =  " & tmp71ri
                    strSQL += ",H13204 =  " & tmp72ri
                    ' H1520x holds the 様式22HF32N rate products with count H063.
                    strSQL += ",H15201 =  " & tmp73ri
                    strSQL += ",H15202 =  " & tmp74ri
                    strSQL += ",H15203 =  " & tmp75ri
                    strSQL += ",H15204 =  " & tmp76ri

                    ' H1330x is tmp81ri to tmp84ri. These include tmp77ri to tmp80ri, which are
                    ' stored only in 様式22HF43N.H1920x, so H1310x, H1320x and H1520x of this table
                    ' do not add up to H1330x.
                    strSQL += ",H13301 =  " & tmp81ri
                    strSQL += ",H13302 =  " & tmp82ri
                    strSQL += ",H13303 =  " & tmp83ri
                    strSQL += ",H13304 =  " & tmp84ri
                    ' H1340x holds the rate H079 products with count H058.
                    strSQL += ",H13401 =  " & tmp85ri
                    strSQL += ",H13402 =  " & tmp86ri
                    strSQL += ",H13403 =  " & tmp87ri
                    strSQL += ",H13404 =  " & tmp88ri
                    ' H1350x holds the rate H089 products with count H054.
                    strSQL += ",H13501 =  " & tmp89ri
                    strSQL += ",H13502 =  " & tmp90ri
                    strSQL += ",H13503 =  " & tmp91ri
                    strSQL += ",H13504 =  " & tmp92ri
                    ' H1550x holds the 様式22HF32N rate products with count H064.
                    strSQL += ",H15501 =  " & tmp93ri
                    strSQL += ",H15502 =  " & tmp94ri
                    strSQL += ",H15503 =  " & tmp95ri
                    strSQL += ",H15504 =  " & tmp96ri
                    ' H1360x includes tmp97ri to tmp100ri, which are stored only in
                    ' 様式22HF43N.H1950x. The columns H1340x, H1350x and H1550x written next are the
                    ' individual parts, tmp85ri to tmp96ri.
                    strSQL += ",H13601 =  " & tmp101ri
                    strSQL += ",H13602 =  " & tmp102ri
                    strSQL += ",H13603 =  " & tmp103ri
                    strSQL += ",H13604 =  " & tmp104ri
                    ' H1370x holds the rate H080 products with count H059.
                    strSQL += ",H13701 =  " & tmp105ri
                    strSQL += ",H13702 =  " & tmp106ri
                    strSQL += ",H13703 =  " & tmp107ri
                    strSQL += ",H13704 =  " & tmp108ri
                    ' H1380x holds the rate H090 products with count H055.
                    strSQL += ",H13801 =  " & tmp109ri
                    strSQL += ",H13802 =  " & tmp110ri
                    strSQL += ",H13803 =  " & tmp111ri
                    strSQL += ",H13804 =  " & tmp112ri
                    ' H1580x holds the 様式22HF32N rate products with count H065.
                    strSQL += ",H15801 =  " & tmp113ri
                    strSQL += ",H15802 =  " & tmp114ri
                    strSQL += ",H15803 =  " & tmp115ri
                    strSQL += ",H15804 =  " & tmp116ri
                    ' H1390x includes tmp117ri to tmp120ri, which are stored only in
                    ' 様式22HF43N.H1980x.
                    strSQL += ",H13901 =  " & tmp121ri
                    strSQL += ",H13902 =  " & tmp122ri
                    strSQL += ",H13903 =  " & tmp123ri
                    strSQL += ",H13904 =  " & tmp124ri

                    ' Per category column, H1400x equals H1330x plus H1360x plus H1390x. This
                    ' mirrors H1000x in 様式22HF4N, but uses the second-half counts.
                    strSQL += ",H14001 =  " & tmp125ri
                    ' Example: tmp126ri of 80 gives H14002 80.
                    strSQL += ",H14002 =  " & tmp126ri
                    strSQL += ",H14003 =  " & tmp127ri
                    strSQL += ",H14004 =  " & tmp128ri

                    ' Row totals over the four category columns, in the same column order as the
                    ' per-category values above.
                    strSQL += ",H112I =  " & (tmp9ri + tmp10ri + tmp11ri + tmp12ri)
                    strSQL += ",H115I =  " & (tmp29ri + tmp30ri + tmp31ri + tmp32ri)
                    strSQL += ",H118I =  " & (tmp49ri + tmp50ri + tmp51ri + tmp52ri)
                    ' The second-half row totals follow, in the order the blocks were written.
                    strSQL += ",H131I =  " & (tmp65ri + tmp66ri + tmp67ri + tmp68ri)
                    strSQL += ",H132I =  " & (tmp69ri + tmp70ri + tmp71ri + tmp72ri)
                    strSQL += ",H152I =  " & (tmp73ri + tmp74ri + tmp75ri + tmp76ri)
                    ' Row total of H1330x. It includes tmp77ri to tmp80ri, which are stored only
                    ' in 様式22HF43N.
                    strSQL += ",H133I =  " & (tmp81ri + tmp82ri + tmp83ri + tmp84ri)
                    strSQL += ",H134I =  " & (tmp85ri + tmp86ri + tmp87ri + tmp88ri)
                    strSQL += ",H135I =  " & (tmp89ri + tmp90ri + tmp91ri + tmp92ri)
                    strSQL += ",H155I =  " & (tmp93ri + tmp94ri + tmp95ri + tmp96ri)
                    ' Row total of H1360x, over tmp101ri to tmp104ri.
                    strSQL += ",H136I =  " & (tmp101ri + tmp102ri + tmp103ri + tmp104ri)
                    strSQL += ",H137I =  " & (tmp105ri + tmp106ri + tmp107ri + tmp108ri)
                    strSQL += ",H138I =  " & (tmp109ri + tmp110ri + tmp111ri + tmp112ri)
                    strSQL += ",H158I =  " & (tmp113ri + tmp114ri + tmp115ri + tmp116ri)
                    strSQL += ",H139I =  " & (tmp121ri + tmp122ri + tmp123ri + tmp124ri)
                    ' H140I always equals H133I plus H136I plus H139I, for the same reason H100I
                    ' equals H093I plus H096I plus H099I.
                    strSQL += ",H140I =  " & (tmp125ri + tmp126ri + tmp127ri + tmp128ri)

                    ' Reader.Item returns the PKSEQ value and concatenation turns it into text.
                    ' The statement updates only that row of 様式22HF42N.
                    strSQL += " where PKSEQ = " & Reader.Item("tb2_PKSEQ") & ";"
                    ' The 様式22HF4N row of this pass has already been written. A failure here
                    ' leaves it updated while this table and 様式22HF43N keep their old values for
                    ' the same insurer.
                    db.ExecuteSql(strSQL)

                    ' 様式22HF43N receives only the products whose count came from 様式22HF13N. Their
                    ' sums feed the total columns of the other two tables but are not repeated
                    ' here.
                    strSQL = "UPDATE 様式22HF43N SET "
                    ' These values are products only. No four-part or grand total is written to
                    ' this table.
                    strSQL += " H17201 =  " & tmp13ri
                    strSQL += ",H17202 =  " & tmp14ri
                    strSQL += ",H17203 =  " & tmp15ri
                    strSQL += ",H17204 =  " & tmp16ri
                    strSQL += ",H17501 =  " & tmp33ri
                    strSQL += ",H17502 =  " & tmp34ri
                    strSQL += ",H17503 =  " & tmp35ri
                    strSQL += ",H17504 =  " & tmp36ri
                    strSQL += ",H17801 =  " & tmp53ri
                    strSQL += ",H17802 =  " & tmp54ri
                    strSQL += ",H17803 =  " & tmp55ri
                    strSQL += ",H17804 =  " & tmp56ri
                    ' The second-half products with counts from 様式22HF13N start here.
                    strSQL += ",H19201 =  " & tmp77ri
                    strSQL += ",H19202 =  " & tmp78ri
                    strSQL += ",H19203 =  " & tmp79ri
                    strSQL += ",H19204 =  " & tmp80ri
                    strSQL += ",H19501 =  " & tmp97ri
                    strSQL += ",H19502 =  " & tmp98ri
                    strSQL += ",H19503 =  " & tmp99ri
                    strSQL += ",H19504 =  " & tmp100ri
                    strSQL += ",H19801 =  " & tmp117ri
                    strSQL += ",H19802 =  " & tmp118ri
                    strSQL += ",H19803 =  " & tmp119ri
                    strSQL += ",H19804 =  " & tmp120ri

                    ' Row totals over the four category columns of each block in this table.
                    strSQL += ",H172I =  " & (tmp13ri + tmp14ri + tmp15ri + tmp16ri)
                    strSQL += ",H175I =  " & (tmp33ri + tmp34ri + tmp35ri + tmp36ri)
                    strSQL += ",H178I =  " & (tmp53ri + tmp54ri + tmp55ri + tmp56ri)
                    strSQL += ",H192I =  " & (tmp77ri + tmp78ri + tmp79ri + tmp80ri)
                    strSQL += ",H195I =  " & (tmp97ri + tmp98ri + tmp99ri + tmp100ri)
                    strSQL += ",H198I =  " & (tmp117ri + tmp118ri + tmp119ri + tmp120ri)

                    ' The row is addressed by PKSEQ from tb3, so a duplicate key row in 様式22HF43N
                    ' that produced another joined record is updated in its own pass.
                    strSQL += " where PKSEQ = " & Reader.Item("tb3_PKSEQ") & ";"
                    ' This is the last statement of the pass. Only after it succeeds does the loop
                    ' read the next joined row.
                    db.ExecuteSql(strSQL)
                End While
            End If
            ' Reached only after every selected row has been written to all three tables.
            rtn = True
        Catch ex As Exception
            ' Rethrows with the method name in front and the original exception as the inner
            ' exception, so callers see which recalculation failed. No partial result is returned.
            Throw New Exception("基022F4続更 " & ex.Message, ex)
        Finally
            ' Runs on success and on the rethrow path, so the reader is released even when an
            ' UPDATE fails.
            If Reader IsNot Nothing Then
                ' Dispose closes the reader. It runs before the wrapped exception leaves the
                ' method and before the Return below.
                Reader.Dispose()
            End If
        End Try

        ' Return sits outside the Try, so control reaches it only when the Catch did not throw,
        ' and rtn is then True.
        Return rtn
    End Function

End Class
