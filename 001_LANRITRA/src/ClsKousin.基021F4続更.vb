Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.HttpContext
Imports System.Data.Odbc
Imports System.Web.UI.Page
Partial Public Class ClsKousin

    ''' <summary>
    ''' 基021F4続更
    ''' </summary>
    ''' <param name="gikbn1">0(単一) or 1(複数)</param>
    Public Function 基021F4続更(ByVal gikbn1 As Integer) As Boolean
        ' Recalculates 様式21HF4N, 様式21HF42N and 様式21HF43N for year gﾈﾝﾄﾞ and prefecture
        ' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, for one insurer or for every selected one. It returns True once every
        ' matched insurer is written, including when nothing matched. Every failure is thrown, so
        ' a caller never receives False.
        Dim dR1 As OdbcDataReader = Nothing
        基021F4続更 = False
        ' strSQL holds the select built below until ExecuteSql2 runs it. After that it is
        ' reassigned to each UPDATE in turn, and nothing reads the select text again.
        Dim strSQL As String
        ' The list opens with tb1.PKSEQ, which has no comma, and every later field carries its own
        ' leading comma. A new column therefore goes anywhere after the first entry and needs its
        ' leading comma, or its text runs into the previous alias.
        strSQL = "select "
        ' The three PKSEQ aliases are the only handles the UPDATEs below use to find their rows,
        ' so they must stay in the select list.
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        ' Each joined table has its own PKSEQ, so the tb1_, tb2_ and tb3_ prefixes keep the three
        ' values apart in the reader. dR1.Item finds them by these alias names.
        strSQL += ",tb2.PKSEQ as tb2_PKSEQ"
        ' tb3_PKSEQ is read only by the where clause of the last UPDATE in the loop.
        strSQL += ",tb3.PKSEQ as tb3_PKSEQ"
        ' The where clause compares tb1.年度 with a quoted text literal. The loop reads the same
        ' value back as a Date, and every lookup filter turns that Date into text again through
        ' string concatenation.
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        ' The loop filters its lookups with the prefecture and insurer numbers read from each row,
        ' not with the globals. This matters when gikbn1 is 1: each row then carries its own
        ' insurer number, and every lookup follows it.
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        ' The tb1 columns listed from here on are the same set that the 様式21HF4N UPDATE rewrites.
        ' The loop reads every item by alias name and never by position, so the order of this list
        ' does not affect it.
        strSQL += ",tb1.H01001 as tb1_H01001"
        strSQL += ",tb1.H01002 as tb1_H01002"
        strSQL += ",tb1.H01003 as tb1_H01003"
        strSQL += ",tb1.H01004 as tb1_H01004"
        strSQL += ",tb1.H09101 as tb1_H09101"
        strSQL += ",tb1.H09102 as tb1_H09102"
        strSQL += ",tb1.H09103 as tb1_H09103"
        strSQL += ",tb1.H09104 as tb1_H09104"
        strSQL += ",tb1.H09201 as tb1_H09201"
        strSQL += ",tb1.H09202 as tb1_H09202"
        strSQL += ",tb1.H09203 as tb1_H09203"
        strSQL += ",tb1.H09204 as tb1_H09204"
        strSQL += ",tb1.H09301 as tb1_H09301"
        strSQL += ",tb1.H09302 as tb1_H09302"
        strSQL += ",tb1.H09303 as tb1_H09303"
        strSQL += ",tb1.H09304 as tb1_H09304"
        strSQL += ",tb1.H09401 as tb1_H09401"
        strSQL += ",tb1.H09402 as tb1_H09402"
        strSQL += ",tb1.H09403 as tb1_H09403"
        strSQL += ",tb1.H09404 as tb1_H09404"
        strSQL += ",tb1.H09501 as tb1_H09501"
        strSQL += ",tb1.H09502 as tb1_H09502"
        strSQL += ",tb1.H09503 as tb1_H09503"
        strSQL += ",tb1.H09504 as tb1_H09504"
        strSQL += ",tb1.H09601 as tb1_H09601"
        strSQL += ",tb1.H09602 as tb1_H09602"
        strSQL += ",tb1.H09603 as tb1_H09603"
        strSQL += ",tb1.H09604 as tb1_H09604"
        strSQL += ",tb1.H09701 as tb1_H09701"
        strSQL += ",tb1.H09702 as tb1_H09702"
        strSQL += ",tb1.H09703 as tb1_H09703"
        strSQL += ",tb1.H09704 as tb1_H09704"
        strSQL += ",tb1.H09801 as tb1_H09801"
        strSQL += ",tb1.H09802 as tb1_H09802"
        strSQL += ",tb1.H09803 as tb1_H09803"
        strSQL += ",tb1.H09804 as tb1_H09804"
        strSQL += ",tb1.H09901 as tb1_H09901"
        strSQL += ",tb1.H09902 as tb1_H09902"
        strSQL += ",tb1.H09903 as tb1_H09903"
        strSQL += ",tb1.H09904 as tb1_H09904"
        strSQL += ",tb1.H10001 as tb1_H10001"
        strSQL += ",tb1.H10002 as tb1_H10002"
        strSQL += ",tb1.H10003 as tb1_H10003"
        strSQL += ",tb1.H10004 as tb1_H10004"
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

        ' 省令8条 is selected under its own alias, but the UPDATE takes the new value from 算定省令 for
        ' the row's key, not from this column.
        strSQL += ",tb1.省令8条 as tb1_省令8条"


        ' These tb2 columns are, name for name, the columns that the 様式21HF42N UPDATE sets,
        ' including the four-suffix sums H112I to H140I.
        strSQL += ",tb2.H11201 as tb2_H11201"
        strSQL += ",tb2.H11202 as tb2_H11202"
        strSQL += ",tb2.H11203 as tb2_H11203"
        strSQL += ",tb2.H11204 as tb2_H11204"
        strSQL += ",tb2.H11501 as tb2_H11501"
        strSQL += ",tb2.H11502 as tb2_H11502"
        strSQL += ",tb2.H11503 as tb2_H11503"
        strSQL += ",tb2.H11504 as tb2_H11504"
        strSQL += ",tb2.H11801 as tb2_H11801"
        strSQL += ",tb2.H11802 as tb2_H11802"
        strSQL += ",tb2.H11803 as tb2_H11803"
        strSQL += ",tb2.H11804 as tb2_H11804"
        strSQL += ",tb2.H13101 as tb2_H13101"
        strSQL += ",tb2.H13102 as tb2_H13102"
        strSQL += ",tb2.H13103 as tb2_H13103"
        strSQL += ",tb2.H13104 as tb2_H13104"
        strSQL += ",tb2.H13201 as tb2_H13201"
        strSQL += ",tb2.H13202 as tb2_H13202"
        strSQL += ",tb2.H13203 as tb2_H13203"
        strSQL += ",tb2.H13204 as tb2_H13204"
        strSQL += ",tb2.H15201 as tb2_H15201"
        strSQL += ",tb2.H15202 as tb2_H15202"
        strSQL += ",tb2.H15203 as tb2_H15203"
        strSQL += ",tb2.H15204 as tb2_H15204"
        strSQL += ",tb2.H13301 as tb2_H13301"
        strSQL += ",tb2.H13302 as tb2_H13302"
        strSQL += ",tb2.H13303 as tb2_H13303"
        strSQL += ",tb2.H13304 as tb2_H13304"
        strSQL += ",tb2.H13401 as tb2_H13401"
        strSQL += ",tb2.H13402 as tb2_H13402"
        strSQL += ",tb2.H13403 as tb2_H13403"
        strSQL += ",tb2.H13404 as tb2_H13404"
        strSQL += ",tb2.H13501 as tb2_H13501"
        strSQL += ",tb2.H13502 as tb2_H13502"
        strSQL += ",tb2.H13503 as tb2_H13503"
        strSQL += ",tb2.H13504 as tb2_H13504"
        strSQL += ",tb2.H15501 as tb2_H15501"
        strSQL += ",tb2.H15502 as tb2_H15502"
        strSQL += ",tb2.H15503 as tb2_H15503"
        strSQL += ",tb2.H15504 as tb2_H15504"
        strSQL += ",tb2.H13601 as tb2_H13601"
        strSQL += ",tb2.H13602 as tb2_H13602"
        strSQL += ",tb2.H13603 as tb2_H13603"
        strSQL += ",tb2.H13604 as tb2_H13604"
        strSQL += ",tb2.H13701 as tb2_H13701"
        strSQL += ",tb2.H13702 as tb2_H13702"
        strSQL += ",tb2.H13703 as tb2_H13703"
        strSQL += ",tb2.H13704 as tb2_H13704"
        strSQL += ",tb2.H13801 as tb2_H13801"
        strSQL += ",tb2.H13802 as tb2_H13802"
        strSQL += ",tb2.H13803 as tb2_H13803"
        strSQL += ",tb2.H13804 as tb2_H13804"
        strSQL += ",tb2.H15801 as tb2_H15801"
        strSQL += ",tb2.H15802 as tb2_H15802"
        strSQL += ",tb2.H15803 as tb2_H15803"
        strSQL += ",tb2.H15804 as tb2_H15804"
        strSQL += ",tb2.H13901 as tb2_H13901"
        strSQL += ",tb2.H13902 as tb2_H13902"
        strSQL += ",tb2.H13903 as tb2_H13903"
        strSQL += ",tb2.H13904 as tb2_H13904"
        strSQL += ",tb2.H14001 as tb2_H14001"
        strSQL += ",tb2.H14002 as tb2_H14002"
        strSQL += ",tb2.H14003 as tb2_H14003"
        strSQL += ",tb2.H14004 as tb2_H14004"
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


        ' These tb3 columns are the 24 products and 6 four-suffix sums that the last UPDATE writes
        ' to 様式21HF43N.
        strSQL += ",tb3.H17201 as tb3_H17201"
        strSQL += ",tb3.H17202 as tb3_H17202"
        strSQL += ",tb3.H17203 as tb3_H17203"
        strSQL += ",tb3.H17204 as tb3_H17204"
        strSQL += ",tb3.H17501 as tb3_H17501"
        strSQL += ",tb3.H17502 as tb3_H17502"
        strSQL += ",tb3.H17503 as tb3_H17503"
        strSQL += ",tb3.H17504 as tb3_H17504"
        strSQL += ",tb3.H17801 as tb3_H17801"
        strSQL += ",tb3.H17802 as tb3_H17802"
        strSQL += ",tb3.H17803 as tb3_H17803"
        strSQL += ",tb3.H17804 as tb3_H17804"
        strSQL += ",tb3.H19201 as tb3_H19201"
        strSQL += ",tb3.H19202 as tb3_H19202"
        strSQL += ",tb3.H19203 as tb3_H19203"
        strSQL += ",tb3.H19204 as tb3_H19204"
        strSQL += ",tb3.H19501 as tb3_H19501"
        strSQL += ",tb3.H19502 as tb3_H19502"
        strSQL += ",tb3.H19503 as tb3_H19503"
        strSQL += ",tb3.H19504 as tb3_H19504"
        strSQL += ",tb3.H19801 as tb3_H19801"
        strSQL += ",tb3.H19802 as tb3_H19802"
        strSQL += ",tb3.H19803 as tb3_H19803"
        strSQL += ",tb3.H19804 as tb3_H19804"
        strSQL += ",tb3.H172I as tb3_H172I"
        strSQL += ",tb3.H175I as tb3_H175I"
        strSQL += ",tb3.H178I as tb3_H178I"
        strSQL += ",tb3.H192I as tb3_H192I"
        strSQL += ",tb3.H195I as tb3_H195I"
        strSQL += ",tb3.H198I as tb3_H198I"

        ' 様式21HF4N drives the query. The year, prefecture and insurer filters in the where clause
        ' are tested on tb1, and the join conditions carry the same key to tb2 and tb3.
        strSQL += " from 様式21HF4N as tb1"
        ' Both joins are inner joins, so an insurer is recalculated only when it has a row in all
        ' three tables with the same 年度, 都道府県番号 and 保険者番号. If any one of them is missing, the
        ' insurer is skipped with no error, and none of its three tables are touched. If tb2 or
        ' tb3 holds more than one row for a key, the tb1 row repeats once per combination, and
        ' every combination is recalculated and written.
        strSQL += " inner join 様式21HF42N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' The tb3 join compares its key with tb1 rather than tb2, so both joins check the same
        ' three columns directly against the driving table.
        strSQL += " inner join 様式21HF43N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"
        ' gikbn1 is written into the SQL as a literal, so the database picks the branch for each
        ' row. 0 keeps only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. 1 keeps every insurer in the prefecture
        ' whose 保険者マスタ row has SEL = 1, and an insurer with no master row drops out because the
        ' subquery yields NULL. Any other value matches neither branch, so no rows come back and
        ' the function still returns True. For 1, the subquery must return at most one row per TCD
        ' and HCD.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and " _
                & " (( " & gikbn1.ToString & " = 0  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")" _
                & "  or " _
                & " ( " & gikbn1.ToString & "= 1  and  " _
                & " (select SEL from 保険者マスタ where TCD =  tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "
        ' The select text is built before the Try. Only running the query, reading it and the work
        ' inside the loop are covered by the Catch and Finally below.
        Try
            ' The query has no order by, so insurers are recalculated and written in whatever
            ' order the database returns the joined rows.
            dR1 = db.ExecuteSql2(strSQL)
            ' With no matching rows, the loop is skipped and the function still reports success.
            If dR1.HasRows = True Then
                ' Read returns False after the last row, which ends the loop. Each pass handles
                ' one combined tb1, tb2 and tb3 row, and all three UPDATEs for it are sent before
                ' the next Read.
                While dR1.Read

                    '年度　都道府県番号　保険者番号取得
                    Dim gwNENDO As Date = dR1.Item("tb1_年度")
                    ' These keys come from the tb1 row and filter every lookup below, so each
                    ' product belongs to the same year, prefecture and insurer as the rows being
                    ' updated. For one insurer that is 96 products, which means 192 Refer2
                    ' lookups, plus 5 Refer lookups and 3 UPDATEs.
                    Dim gwTCD As Decimal = dR1.Item("tb1_都道府県番号")
                    ' Both numeric keys go into every filter unquoted, while the year is wrapped
                    ' in single quotes. Each filter therefore reads 年度 = 'year' And 都道府県番号 =
                    ' number And 保険者番号 = number.
                    Dim gwHCD As Decimal = dR1.Item("tb1_保険者番号")

                    ' Every product cell follows one rule: a value from 様式21HF3N or 様式21HF32N
                    ' times a value from 様式21HF1N, 様式21HF12N or 様式21HF13N, with the same suffix 01
                    ' to 04 on both sides and on the target column. Example: H07801 = 0.25 and
                    ' H01701 = 2400 give ゴ09101 = 600. A product too large for Decimal throws, and
                    ' the Catch below reports it.
                    Dim ゴ09101 As Decimal = Refer2("様式21HF3N", "H07801", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01701", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 02 of the 091 group is H07802 times H01702. For example, 0.5 and 1000
                    ' give ゴ09102 = 500, which is also the first term of ゴ09302 further down.
                    Dim ゴ09102 As Decimal = Refer2("様式21HF3N", "H07802", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01702", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 03 uses the same filter string as suffixes 01 and 02, so all four
                    ' suffixes of a group are read under one key.
                    Dim ゴ09103 As Decimal = Refer2("様式21HF3N", "H07803", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01703", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 04 closes the 091 group. The sum of ゴ09101 to ゴ09104 is later written
                    ' as H091I, for example 600 + 500 + 300 + 100 = 1500.
                    Dim ゴ09104 As Decimal = Refer2("様式21HF3N", "H07804", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01704", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 092 group pairs 様式21HF3N H088xx with 様式21HF1N H013xx. For example,
                    ' H08801 = 0.5 and H01301 = 400 give ゴ09201 = 200, the second part of the 860
                    ' in the H09301 example.
                    Dim ゴ09201 As Decimal = Refer2("様式21HF3N", "H08801", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01301", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ09202 As Decimal = Refer2("様式21HF3N", "H08802", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01302", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ09203 As Decimal = Refer2("様式21HF3N", "H08803", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01303", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The four 092 products are later summed into H092I. Each one is also the
                    ' second term of the subtotal with the same suffix.
                    Dim ゴ09204 As Decimal = Refer2("様式21HF3N", "H08804", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01304", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 112 group pairs 様式21HF32N H098xx with 様式21HF12N H023xx. It is written to
                    ' 様式21HF42N but also feeds H093xx in 様式21HF4N.
                    Dim ゴ11201 As Decimal = Refer2("様式21HF32N", "H09801", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02301", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Example for suffix 01 of the 112 group: H09801 = 0.25 and H02301 = 200 give
                    ' ゴ11201 = 50, the third term of the 860 in the H09301 example.
                    Dim ゴ11202 As Decimal = Refer2("様式21HF32N", "H09802", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02302", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ11203 As Decimal = Refer2("様式21HF32N", "H09803", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02303", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 04 of the 112 group is written to H11204 of 様式21HF42N and is the
                    ' third term of ゴ09304.
                    Dim ゴ11204 As Decimal = Refer2("様式21HF32N", "H09804", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02304", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 172 group pairs 様式21HF32N H108xx with 様式21HF13N H093xx. It is written to
                    ' 様式21HF43N but also feeds H093xx in 様式21HF4N.
                    Dim ゴ17201 As Decimal = Refer2("様式21HF32N", "H10801", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09301", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Example for suffix 01 of the 172 group: H10801 = 0.1 and H09301 = 100 give
                    ' ゴ17201 = 10, the last term of the 860 example. The 様式21HF13N H093xx factor
                    ' here is a source column and is not the H093xx subtotal written to 様式21HF4N.
                    Dim ゴ17202 As Decimal = Refer2("様式21HF32N", "H10802", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09302", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ17203 As Decimal = Refer2("様式21HF32N", "H10803", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09303", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ17204 As Decimal = Refer2("様式21HF32N", "H10804", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09304", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' This subtotal takes its four parts from three tables: ゴ091 and ゴ092 are
                    ' stored in 様式21HF4N, ゴ112 in 様式21HF42N and ゴ172 in 様式21HF43N. Changing the
                    ' formula of any of them also changes H093xx. Example for suffix 01: 600 + 200
                    ' + 50 + 10 = 860.
                    Dim ゴ09301 As Decimal = ゴ09101 + ゴ09201 + ゴ11201 + ゴ17201
                    ' Suffix 02 follows the same four-part rule. With ゴ09102 = 500 and 150, 40 and
                    ' 10 for the other three parts, ゴ09302 = 700.
                    Dim ゴ09302 As Decimal = ゴ09102 + ゴ09202 + ゴ11202 + ゴ17202
                    Dim ゴ09303 As Decimal = ゴ09103 + ゴ09203 + ゴ11203 + ゴ17203
                    ' Summing ゴ09301 to ゴ09304 later gives H093I. By construction, it equals H091I
                    ' + H092I + H112I + H172I, read across the three tables.
                    Dim ゴ09304 As Decimal = ゴ09104 + ゴ09204 + ゴ11204 + ゴ17204

                    ' Same pattern one row down: 様式21HF3N H079xx times 様式21HF1N H018xx.
                    Dim ゴ09401 As Decimal = Refer2("様式21HF3N", "H07901", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01801", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 02 of the 094 group is H07902 times H01802. For example, 0.2 and 1000
                    ' give ゴ09402 = 200.
                    Dim ゴ09402 As Decimal = Refer2("様式21HF3N", "H07902", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01802", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ09403 As Decimal = Refer2("様式21HF3N", "H07903", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01803", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ09404 As Decimal = Refer2("様式21HF3N", "H07904", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01804", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' 様式21HF3N H089xx times 様式21HF1N H014xx.
                    Dim ゴ09501 As Decimal = Refer2("様式21HF3N", "H08901", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01401", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 02 of the 095 group is H08902 times H01402. Every 095 product is the
                    ' second term of the 096 subtotal with the same suffix.
                    Dim ゴ09502 As Decimal = Refer2("様式21HF3N", "H08902", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01402", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ09503 As Decimal = Refer2("様式21HF3N", "H08903", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01403", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ09504 As Decimal = Refer2("様式21HF3N", "H08904", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01404", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 115 group pairs 様式21HF32N H099xx with 様式21HF12N H024xx. Each product is
                    ' stored in 様式21HF42N as H115xx and is the third term of ゴ096xx.
                    Dim ゴ11501 As Decimal = Refer2("様式21HF32N", "H09901", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02401", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ11502 As Decimal = Refer2("様式21HF32N", "H09902", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02402", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ11503 As Decimal = Refer2("様式21HF32N", "H09903", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02403", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ11504 As Decimal = Refer2("様式21HF32N", "H09904", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02404", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 175 group pairs 様式21HF32N H109xx with 様式21HF13N H094xx. Each product is
                    ' stored in 様式21HF43N as H175xx and is the fourth term of ゴ096xx.
                    Dim ゴ17501 As Decimal = Refer2("様式21HF32N", "H10901", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09401", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ17502 As Decimal = Refer2("様式21HF32N", "H10902", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09402", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ17503 As Decimal = Refer2("様式21HF32N", "H10903", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09403", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ17504 As Decimal = Refer2("様式21HF32N", "H10904", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09404", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Second subtotal for each suffix: ゴ094 + ゴ095 + ゴ115 + ゴ175. As with H093xx,
                    ' its parts are stored in three different tables.
                    Dim ゴ09601 As Decimal = ゴ09401 + ゴ09501 + ゴ11501 + ゴ17501
                    ' For suffix 01 above, matching the 400 in the grand-total example: 250 + 100
                    ' + 40 + 10 = 400.
                    Dim ゴ09602 As Decimal = ゴ09402 + ゴ09502 + ゴ11502 + ゴ17502
                    Dim ゴ09603 As Decimal = ゴ09403 + ゴ09503 + ゴ11503 + ゴ17503
                    ' Summing ゴ09601 to ゴ09604 later gives H096I. By construction, it equals H094I
                    ' + H095I + H115I + H175I.
                    Dim ゴ09604 As Decimal = ゴ09404 + ゴ09504 + ゴ11504 + ゴ17504

                    ' 様式21HF3N H080xx times 様式21HF1N H019xx.
                    Dim ゴ09701 As Decimal = Refer2("様式21HF3N", "H08001", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01901", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 02 of the 097 group is H08002 times H01902. Every 097 product is the
                    ' first term of the 099 subtotal with the same suffix.
                    Dim ゴ09702 As Decimal = Refer2("様式21HF3N", "H08002", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01902", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ09703 As Decimal = Refer2("様式21HF3N", "H08003", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01903", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ09704 As Decimal = Refer2("様式21HF3N", "H08004", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01904", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' 様式21HF3N H090xx times 様式21HF1N H015xx.
                    Dim ゴ09801 As Decimal = Refer2("様式21HF3N", "H09001", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01501", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 02 of the 098 group is H09002 times H01502. Every 098 product is the
                    ' second term of ゴ099xx.
                    Dim ゴ09802 As Decimal = Refer2("様式21HF3N", "H09002", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01502", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ09803 As Decimal = Refer2("様式21HF3N", "H09003", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01503", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ09804 As Decimal = Refer2("様式21HF3N", "H09004", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF1N", "H01504", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 118 group pairs 様式21HF32N H100xx with 様式21HF12N H025xx. Each product is
                    ' written as H118xx in 様式21HF42N and is the third term of ゴ099xx.
                    Dim ゴ11801 As Decimal = Refer2("様式21HF32N", "H10001", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02501", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ11802 As Decimal = Refer2("様式21HF32N", "H10002", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02502", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ11803 As Decimal = Refer2("様式21HF32N", "H10003", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02503", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ11804 As Decimal = Refer2("様式21HF32N", "H10004", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H02504", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 178 group pairs 様式21HF32N H110xx with 様式21HF13N H095xx. Each product is
                    ' stored as H178xx in 様式21HF43N and is the fourth term of ゴ099xx.
                    Dim ゴ17801 As Decimal = Refer2("様式21HF32N", "H11001", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09501", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ17802 As Decimal = Refer2("様式21HF32N", "H11002", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09502", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ17803 As Decimal = Refer2("様式21HF32N", "H11003", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09503", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ17804 As Decimal = Refer2("様式21HF32N", "H11004", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H09504", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Third subtotal for each suffix: ゴ097 + ゴ098 + ゴ118 + ゴ178. As with H093xx,
                    ' its parts are stored in three different tables.
                    Dim ゴ09901 As Decimal = ゴ09701 + ゴ09801 + ゴ11801 + ゴ17801
                    ' For suffix 01 above, matching the 140 in the grand-total example: 80 + 40 +
                    ' 15 + 5 = 140.
                    Dim ゴ09902 As Decimal = ゴ09702 + ゴ09802 + ゴ11802 + ゴ17802
                    Dim ゴ09903 As Decimal = ゴ09703 + ゴ09803 + ゴ11803 + ゴ17803
                    ' Summing ゴ09901 to ゴ09904 later gives H099I. By construction, it equals H097I
                    ' + H098I + H118I + H178I.
                    Dim ゴ09904 As Decimal = ゴ09704 + ゴ09804 + ゴ11804 + ゴ17804

                    ' The grand total for each suffix is the sum of the three subtotals, for
                    ' example 860 + 400 + 140 = 1400. As a result, H100I always equals H093I +
                    ' H096I + H099I.
                    Dim ゴ10001 As Decimal = ゴ09301 + ゴ09601 + ゴ09901
                    ' Each grand total adds twelve products. Six are stored in 様式21HF4N (091, 092,
                    ' 094, 095, 097, 098), three in 様式21HF42N (112, 115, 118) and three in
                    ' 様式21HF43N (172, 175, 178).
                    Dim ゴ10002 As Decimal = ゴ09302 + ゴ09602 + ゴ09902
                    Dim ゴ10003 As Decimal = ゴ09303 + ゴ09603 + ゴ09903
                    Dim ゴ10004 As Decimal = ゴ09304 + ゴ09604 + ゴ09904

                    ' The 131 group reuses the same 様式21HF3N columns as the 091 group (H07801 to
                    ' H07804), but multiplies them by 様式21HF12N H057xx instead of 様式21HF1N H017xx.
                    ' A change to one of those columns therefore moves H091xx and H131xx together.
                    Dim ゴ13101 As Decimal = Refer2("様式21HF3N", "H07801", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05701", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' For suffix 01 above, with H07801 = 0.25 from the 091 example and H05701 =
                    ' 800, ゴ13101 = 200, while ゴ09101 stays 600 from the same factor.
                    Dim ゴ13102 As Decimal = Refer2("様式21HF3N", "H07802", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05702", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13103 As Decimal = Refer2("様式21HF3N", "H07803", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05703", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13104 As Decimal = Refer2("様式21HF3N", "H07804", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05704", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 132 group reuses the 様式21HF3N H088xx factor of the 092 group, now paired
                    ' with 様式21HF12N H053xx instead of 様式21HF1N H013xx.
                    Dim ゴ13201 As Decimal = Refer2("様式21HF3N", "H08801", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05301", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13202 As Decimal = Refer2("様式21HF3N", "H08802", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05302", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13203 As Decimal = Refer2("様式21HF3N", "H08803", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05303", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13204 As Decimal = Refer2("様式21HF3N", "H08804", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05304", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' This group reuses the 様式21HF32N columns of the 112 group (H098xx), paired
                    ' with 様式21HF12N H063xx instead of H023xx.
                    Dim ゴ15201 As Decimal = Refer2("様式21HF32N", "H09801", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06301", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 02 is H09802 times H06302. The same H09802 value also gives ゴ11202
                    ' when multiplied by H02302.
                    Dim ゴ15202 As Decimal = Refer2("様式21HF32N", "H09802", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06302", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ15203 As Decimal = Refer2("様式21HF32N", "H09803", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06303", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ15204 As Decimal = Refer2("様式21HF32N", "H09804", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06304", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' This group reuses the 様式21HF32N columns of the 172 group (H108xx), paired
                    ' with 様式21HF13N H113xx instead of H093xx.
                    Dim ゴ19201 As Decimal = Refer2("様式21HF32N", "H10801", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11301", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 02 of the 192 group is H10802 times H11302, using the same 様式21HF32N
                    ' factor as ゴ17202.
                    Dim ゴ19202 As Decimal = Refer2("様式21HF32N", "H10802", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11302", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ19203 As Decimal = Refer2("様式21HF32N", "H10803", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11303", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ19204 As Decimal = Refer2("様式21HF32N", "H10804", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11304", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' This subtotal follows the same cross-table rule as H093xx: ゴ131 and ゴ132 go
                    ' to 様式21HF42N, and ゴ152 also goes to 様式21HF42N, but ゴ192 is stored in
                    ' 様式21HF43N.
                    Dim ゴ13301 As Decimal = ゴ13101 + ゴ13201 + ゴ15201 + ゴ19201
                    ' For suffix 01 above: 200 from ゴ13101, plus 100, 30 and 10 for the other
                    ' three parts, gives ゴ13301 = 340.
                    Dim ゴ13302 As Decimal = ゴ13102 + ゴ13202 + ゴ15202 + ゴ19202
                    Dim ゴ13303 As Decimal = ゴ13103 + ゴ13203 + ゴ15203 + ゴ19203
                    ' Summing ゴ13301 to ゴ13304 later gives H133I. By construction, it equals H131I
                    ' + H132I + H152I + H192I, the last of which lives in 様式21HF43N.
                    Dim ゴ13304 As Decimal = ゴ13104 + ゴ13204 + ゴ15204 + ゴ19204

                    ' Reuses the 様式21HF3N columns of the 094 group (H079xx), paired with 様式21HF12N
                    ' H058xx.
                    Dim ゴ13401 As Decimal = Refer2("様式21HF3N", "H07901", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05801", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 02 of the 134 group is H07902 times H05802. It shares its 様式21HF3N
                    ' factor with ゴ09402.
                    Dim ゴ13402 As Decimal = Refer2("様式21HF3N", "H07902", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05802", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13403 As Decimal = Refer2("様式21HF3N", "H07903", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05803", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13404 As Decimal = Refer2("様式21HF3N", "H07904", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05804", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 135 group reuses the 様式21HF3N H089xx factor of the 095 group, paired
                    ' with 様式21HF12N H054xx instead of 様式21HF1N H014xx.
                    Dim ゴ13501 As Decimal = Refer2("様式21HF3N", "H08901", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05401", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13502 As Decimal = Refer2("様式21HF3N", "H08902", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05402", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13503 As Decimal = Refer2("様式21HF3N", "H08903", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05403", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13504 As Decimal = Refer2("様式21HF3N", "H08904", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05404", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 155 group reuses the 様式21HF32N H099xx factor of the 115 group, paired
                    ' with 様式21HF12N H064xx instead of H024xx.
                    Dim ゴ15501 As Decimal = Refer2("様式21HF32N", "H09901", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06401", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ15502 As Decimal = Refer2("様式21HF32N", "H09902", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06402", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ15503 As Decimal = Refer2("様式21HF32N", "H09903", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06403", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ15504 As Decimal = Refer2("様式21HF32N", "H09904", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06404", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 195 group reuses the 様式21HF32N H109xx factor of the 175 group, paired
                    ' with 様式21HF13N H114xx instead of H094xx. Its products are written to
                    ' 様式21HF43N.
                    Dim ゴ19501 As Decimal = Refer2("様式21HF32N", "H10901", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11401", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ19502 As Decimal = Refer2("様式21HF32N", "H10902", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11402", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ19503 As Decimal = Refer2("様式21HF32N", "H10903", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11403", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ19504 As Decimal = Refer2("様式21HF32N", "H10904", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11404", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Second 様式21HF42N subtotal: ゴ134 + ゴ135 + ゴ155 + ゴ195. The ゴ195 part is
                    ' stored in 様式21HF43N.
                    Dim ゴ13601 As Decimal = ゴ13401 + ゴ13501 + ゴ15501 + ゴ19501
                    Dim ゴ13602 As Decimal = ゴ13402 + ゴ13502 + ゴ15502 + ゴ19502
                    Dim ゴ13603 As Decimal = ゴ13403 + ゴ13503 + ゴ15503 + ゴ19503
                    ' Summing ゴ13601 to ゴ13604 later gives H136I. By construction, it equals H134I
                    ' + H135I + H155I + H195I.
                    Dim ゴ13604 As Decimal = ゴ13404 + ゴ13504 + ゴ15504 + ゴ19504

                    ' Reuses the 様式21HF3N columns of the 097 group (H080xx), paired with 様式21HF12N
                    ' H059xx.
                    Dim ゴ13701 As Decimal = Refer2("様式21HF3N", "H08001", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05901", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Suffix 02 of the 137 group is H08002 times H05902. It shares its 様式21HF3N
                    ' factor with ゴ09702.
                    Dim ゴ13702 As Decimal = Refer2("様式21HF3N", "H08002", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05902", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13703 As Decimal = Refer2("様式21HF3N", "H08003", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05903", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13704 As Decimal = Refer2("様式21HF3N", "H08004", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05904", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 138 group reuses the 様式21HF3N H090xx factor of the 098 group, paired
                    ' with 様式21HF12N H055xx instead of 様式21HF1N H015xx.
                    Dim ゴ13801 As Decimal = Refer2("様式21HF3N", "H09001", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05501", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13802 As Decimal = Refer2("様式21HF3N", "H09002", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05502", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13803 As Decimal = Refer2("様式21HF3N", "H09003", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05503", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ13804 As Decimal = Refer2("様式21HF3N", "H09004", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H05504", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 158 group reuses the 様式21HF32N H100xx factor of the 118 group, paired
                    ' with 様式21HF12N H065xx instead of H025xx.
                    Dim ゴ15801 As Decimal = Refer2("様式21HF32N", "H10001", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06501", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ15802 As Decimal = Refer2("様式21HF32N", "H10002", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06502", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ15803 As Decimal = Refer2("様式21HF32N", "H10003", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06503", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ15804 As Decimal = Refer2("様式21HF32N", "H10004", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF12N", "H06504", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' The 198 group reuses the 様式21HF32N H110xx factor of the 178 group, paired
                    ' with 様式21HF13N H115xx instead of H095xx. Its products are written to
                    ' 様式21HF43N.
                    Dim ゴ19801 As Decimal = Refer2("様式21HF32N", "H11001", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11501", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ19802 As Decimal = Refer2("様式21HF32N", "H11002", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11502", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ19803 As Decimal = Refer2("様式21HF32N", "H11003", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11503", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    Dim ゴ19804 As Decimal = Refer2("様式21HF32N", "H11004", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "") _
                                           * Refer2("様式21HF13N", "H11504", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, "")

                    ' Third 様式21HF42N subtotal: ゴ137 + ゴ138 + ゴ158 + ゴ198. The ゴ198 part is stored
                    ' in 様式21HF43N.
                    Dim ゴ13901 As Decimal = ゴ13701 + ゴ13801 + ゴ15801 + ゴ19801
                    Dim ゴ13902 As Decimal = ゴ13702 + ゴ13802 + ゴ15802 + ゴ19802
                    Dim ゴ13903 As Decimal = ゴ13703 + ゴ13803 + ゴ15803 + ゴ19803
                    ' Summing ゴ13901 to ゴ13904 later gives H139I. By construction, it equals H137I
                    ' + H138I + H158I + H198I.
                    Dim ゴ13904 As Decimal = ゴ13704 + ゴ13804 + ゴ15804 + ゴ19804

                    ' The grand total for each suffix is the sum of the three 様式21HF42N subtotals.
                    ' As a result, H140I always equals H133I + H136I + H139I.
                    Dim ゴ14001 As Decimal = ゴ13301 + ゴ13601 + ゴ13901
                    ' For suffix 01, subtotals of 340, 250 and 110 give ゴ14001 = 700. Of its
                    ' twelve products, nine are stored in 様式21HF42N and three (192, 195, 198) in
                    ' 様式21HF43N.
                    Dim ゴ14002 As Decimal = ゴ13302 + ゴ13602 + ゴ13902
                    Dim ゴ14003 As Decimal = ゴ13303 + ゴ13603 + ゴ13903
                    Dim ゴ14004 As Decimal = ゴ13304 + ゴ13604 + ゴ13904

                    ' The statement is rebuilt from an empty SET for each row, so nothing from the
                    ' previous row's UPDATE carries over.
                    strSQL = "UPDATE 様式21HF4N SET "
                    ' H01001 to H01004 are not computed. They are copied as text from 様式21HF2N for
                    ' the same key, and single quotes are doubled so the value fits inside the
                    ' quoted literal.
                    strSQL += " H01001 =  '" & Replace(Refer("様式21HF2N", "H01001", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, ""), "'", "''") & "'"
                    strSQL += ",H01002 =  '" & Replace(Refer("様式21HF2N", "H01002", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, ""), "'", "''") & "'"
                    strSQL += ",H01003 =  '" & Replace(Refer("様式21HF2N", "H01003", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, ""), "'", "''") & "'"
                    strSQL += ",H01004 =  '" & Replace(Refer("様式21HF2N", "H01004", "年度 = '" & gwNENDO & "' And 都道府県番号 = " & gwTCD & " And 保険者番号 = " & gwHCD, ""), "'", "''") & "'"

                    ' Values are written in the same order as they were computed above; each
                    ' column takes the local of the same name.
                    strSQL += ",H09101 =  " & ゴ09101
                    strSQL += ",H09102 =  " & ゴ09102
                    strSQL += ",H09103 =  " & ゴ09103
                    strSQL += ",H09104 =  " & ゴ09104
                    strSQL += ",H09201 =  " & ゴ09201
                    strSQL += ",H09202 =  " & ゴ09202
                    strSQL += ",H09203 =  " & ゴ09203
                    strSQL += ",H09204 =  " & ゴ09204
                    ' H09301 receives the four-part subtotal. It therefore depends on eight source
                    ' cells spread over 様式21HF3N, 様式21HF1N, 様式21HF32N, 様式21HF12N and 様式21HF13N.
                    strSQL += ",H09301 =  " & ゴ09301
                    strSQL += ",H09302 =  " & ゴ09302
                    strSQL += ",H09303 =  " & ゴ09303
                    strSQL += ",H09304 =  " & ゴ09304
                    strSQL += ",H09401 =  " & ゴ09401
                    strSQL += ",H09402 =  " & ゴ09402
                    strSQL += ",H09403 =  " & ゴ09403
                    strSQL += ",H09404 =  " & ゴ09404
                    strSQL += ",H09501 =  " & ゴ09501
                    strSQL += ",H09502 =  " & ゴ09502
                    strSQL += ",H09503 =  " & ゴ09503
                    strSQL += ",H09504 =  " & ゴ09504
                    ' H09601 receives the second subtotal, 400 in the suffix 01 example. Its last
                    ' two terms are also written to 様式21HF42N and 様式21HF43N.
                    strSQL += ",H09601 =  " & ゴ09601
                    strSQL += ",H09602 =  " & ゴ09602
                    strSQL += ",H09603 =  " & ゴ09603
                    strSQL += ",H09604 =  " & ゴ09604
                    strSQL += ",H09701 =  " & ゴ09701
                    strSQL += ",H09702 =  " & ゴ09702
                    strSQL += ",H09703 =  " & ゴ09703
                    strSQL += ",H09704 =  " & ゴ09704
                    strSQL += ",H09801 =  " & ゴ09801
                    strSQL += ",H09802 =  " & ゴ09802
                    strSQL += ",H09803 =  " & ゴ09803
                    strSQL += ",H09804 =  " & ゴ09804
                    ' H09901 receives the third subtotal, 140 in the suffix 01 example. It is
                    ' built the same way as H09301 and H09601.
                    strSQL += ",H09901 =  " & ゴ09901
                    strSQL += ",H09902 =  " & ゴ09902
                    strSQL += ",H09903 =  " & ゴ09903
                    strSQL += ",H09904 =  " & ゴ09904
                    ' H10001 to H10004 are the grand totals. Each depends on twenty-four source
                    ' cells, two for each of its twelve products.
                    strSQL += ",H10001 =  " & ゴ10001
                    strSQL += ",H10002 =  " & ゴ10002
                    strSQL += ",H10003 =  " & ゴ10003
                    strSQL += ",H10004 =  " & ゴ10004
                    strSQL += ",H091I =  " & (ゴ09101 + ゴ09102 + ゴ09103 + ゴ09104)
                    strSQL += ",H092I =  " & (ゴ09201 + ゴ09202 + ゴ09203 + ゴ09204)
                    strSQL += ",H093I =  " & (ゴ09301 + ゴ09302 + ゴ09303 + ゴ09304)
                    strSQL += ",H094I =  " & (ゴ09401 + ゴ09402 + ゴ09403 + ゴ09404)
                    strSQL += ",H095I =  " & (ゴ09501 + ゴ09502 + ゴ09503 + ゴ09504)
                    strSQL += ",H096I =  " & (ゴ09601 + ゴ09602 + ゴ09603 + ゴ09604)
                    strSQL += ",H097I =  " & (ゴ09701 + ゴ09702 + ゴ09703 + ゴ09704)
                    strSQL += ",H098I =  " & (ゴ09801 + ゴ09802 + ゴ09803 + ゴ09804)
                    strSQL += ",H099I =  " & (ゴ09901 + ゴ09902 + ゴ09903 + ゴ09904)
                    strSQL += ",H100I =  " & (ゴ10001 + ゴ10002 + ゴ10003 + ゴ10004)

                    ' 省令8条 is copied as text from 算定省令.基盤. That table is keyed by NENDO, TCD and
                    ' HCD, not by the column names the report tables use.
                    strSQL += ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & gwNENDO & "' And TCD = " & gwTCD & " And HCD = " & gwHCD, ""), "'", "''") & "'"

                    ' Each UPDATE targets exactly the row read in this iteration by its PKSEQ, so
                    ' the three writes hit the rows that the join matched for this insurer. The
                    ' writes are sent while dR1 is still open for reading.
                    strSQL += " where PKSEQ = " & dR1.Item("tb1_PKSEQ") & ";"

                    '更新データ
                    db.ExecuteSql(strSQL)

                    ' The three UPDATEs are separate calls, and nothing here ties them together.
                    ' If this call or the next one throws, 様式21HF4N has already been sent for this
                    ' insurer and is not rolled back here. The loop also stops, so insurers after
                    ' this one keep their previous values.
                    strSQL = "UPDATE 様式21HF42N SET "
                    ' The 様式21HF42N row gets the 112, 115 and 118 products computed for the
                    ' subtotals above, together with its own 131 to 140 items.
                    strSQL += " H11201 =  " & ゴ11201
                    strSQL += ",H11202 =  " & ゴ11202
                    strSQL += ",H11203 =  " & ゴ11203
                    strSQL += ",H11204 =  " & ゴ11204
                    strSQL += ",H11501 =  " & ゴ11501
                    strSQL += ",H11502 =  " & ゴ11502
                    strSQL += ",H11503 =  " & ゴ11503
                    strSQL += ",H11504 =  " & ゴ11504
                    strSQL += ",H11801 =  " & ゴ11801
                    strSQL += ",H11802 =  " & ゴ11802
                    strSQL += ",H11803 =  " & ゴ11803
                    strSQL += ",H11804 =  " & ゴ11804
                    strSQL += ",H13101 =  " & ゴ13101
                    strSQL += ",H13102 =  " & ゴ13102
                    strSQL += ",H13103 =  " & ゴ13103
                    strSQL += ",H13104 =  " & ゴ13104
                    strSQL += ",H13201 =  " & ゴ13201
                    strSQL += ",H13202 =  " & ゴ13202
                    strSQL += ",H13203 =  " & ゴ13203
                    strSQL += ",H13204 =  " & ゴ13204
                    strSQL += ",H15201 =  " & ゴ15201
                    strSQL += ",H15202 =  " & ゴ15202
                    strSQL += ",H15203 =  " & ゴ15203
                    strSQL += ",H15204 =  " & ゴ15204
                    ' H13301 to H13304 include ゴ192xx, so they change when the 様式21HF32N H108xx or
                    ' 様式21HF13N H113xx factors change, even though those products are written by
                    ' the next UPDATE.
                    strSQL += ",H13301 =  " & ゴ13301
                    strSQL += ",H13302 =  " & ゴ13302
                    strSQL += ",H13303 =  " & ゴ13303
                    strSQL += ",H13304 =  " & ゴ13304
                    strSQL += ",H13401 =  " & ゴ13401
                    strSQL += ",H13402 =  " & ゴ13402
                    strSQL += ",H13403 =  " & ゴ13403
                    strSQL += ",H13404 =  " & ゴ13404
                    strSQL += ",H13501 =  " & ゴ13501
                    strSQL += ",H13502 =  " & ゴ13502
                    strSQL += ",H13503 =  " & ゴ13503
                    strSQL += ",H13504 =  " & ゴ13504
                    strSQL += ",H15501 =  " & ゴ15501
                    strSQL += ",H15502 =  " & ゴ15502
                    strSQL += ",H15503 =  " & ゴ15503
                    strSQL += ",H15504 =  " & ゴ15504
                    strSQL += ",H13601 =  " & ゴ13601
                    strSQL += ",H13602 =  " & ゴ13602
                    strSQL += ",H13603 =  " & ゴ13603
                    strSQL += ",H13604 =  " & ゴ13604
                    strSQL += ",H13701 =  " & ゴ13701
                    strSQL += ",H13702 =  " & ゴ13702
                    strSQL += ",H13703 =  " & ゴ13703
                    strSQL += ",H13704 =  " & ゴ13704
                    strSQL += ",H13801 =  " & ゴ13801
                    strSQL += ",H13802 =  " & ゴ13802
                    strSQL += ",H13803 =  " & ゴ13803
                    strSQL += ",H13804 =  " & ゴ13804
                    strSQL += ",H15801 =  " & ゴ15801
                    strSQL += ",H15802 =  " & ゴ15802
                    strSQL += ",H15803 =  " & ゴ15803
                    strSQL += ",H15804 =  " & ゴ15804
                    strSQL += ",H13901 =  " & ゴ13901
                    strSQL += ",H13902 =  " & ゴ13902
                    strSQL += ",H13903 =  " & ゴ13903
                    strSQL += ",H13904 =  " & ゴ13904
                    strSQL += ",H14001 =  " & ゴ14001
                    strSQL += ",H14002 =  " & ゴ14002
                    strSQL += ",H14003 =  " & ゴ14003
                    strSQL += ",H14004 =  " & ゴ14004
                    ' H112I sums the four 112 products. The same four products sit inside H093I of
                    ' 様式21HF4N, so H112I is one of that sum's four parts.
                    strSQL += ",H112I =  " & (ゴ11201 + ゴ11202 + ゴ11203 + ゴ11204)
                    strSQL += ",H115I =  " & (ゴ11501 + ゴ11502 + ゴ11503 + ゴ11504)
                    strSQL += ",H118I =  " & (ゴ11801 + ゴ11802 + ゴ11803 + ゴ11804)
                    strSQL += ",H131I =  " & (ゴ13101 + ゴ13102 + ゴ13103 + ゴ13104)
                    strSQL += ",H132I =  " & (ゴ13201 + ゴ13202 + ゴ13203 + ゴ13204)
                    strSQL += ",H152I =  " & (ゴ15201 + ゴ15202 + ゴ15203 + ゴ15204)
                    strSQL += ",H133I =  " & (ゴ13301 + ゴ13302 + ゴ13303 + ゴ13304)
                    strSQL += ",H134I =  " & (ゴ13401 + ゴ13402 + ゴ13403 + ゴ13404)
                    strSQL += ",H135I =  " & (ゴ13501 + ゴ13502 + ゴ13503 + ゴ13504)
                    strSQL += ",H155I =  " & (ゴ15501 + ゴ15502 + ゴ15503 + ゴ15504)
                    strSQL += ",H136I =  " & (ゴ13601 + ゴ13602 + ゴ13603 + ゴ13604)
                    strSQL += ",H137I =  " & (ゴ13701 + ゴ13702 + ゴ13703 + ゴ13704)
                    strSQL += ",H138I =  " & (ゴ13801 + ゴ13802 + ゴ13803 + ゴ13804)
                    strSQL += ",H158I =  " & (ゴ15801 + ゴ15802 + ゴ15803 + ゴ15804)
                    strSQL += ",H139I =  " & (ゴ13901 + ゴ13902 + ゴ13903 + ゴ13904)
                    strSQL += ",H140I =  " & (ゴ14001 + ゴ14002 + ゴ14003 + ゴ14004)


                    ' 様式21HF42N row of the same join result.
                    strSQL += " where PKSEQ = " & dR1.Item("tb2_PKSEQ") & ";"

                    '更新データ
                    db.ExecuteSql(strSQL)

                    ' The 様式21HF43N statement reuses strSQL once more. It is reached only after
                    ' the two earlier UPDATEs for this row have returned, and every value it
                    ' writes was computed before the first of them was built.
                    strSQL = "UPDATE 様式21HF43N SET "
                    ' The 172 products written here are the same ゴ172xx values already added into
                    ' H093xx of 様式21HF4N earlier in this pass.
                    strSQL += " H17201 =  " & ゴ17201
                    strSQL += ",H17202 =  " & ゴ17202
                    strSQL += ",H17203 =  " & ゴ17203
                    strSQL += ",H17204 =  " & ゴ17204
                    strSQL += ",H17501 =  " & ゴ17501
                    strSQL += ",H17502 =  " & ゴ17502
                    strSQL += ",H17503 =  " & ゴ17503
                    strSQL += ",H17504 =  " & ゴ17504
                    strSQL += ",H17801 =  " & ゴ17801
                    strSQL += ",H17802 =  " & ゴ17802
                    strSQL += ",H17803 =  " & ゴ17803
                    strSQL += ",H17804 =  " & ゴ17804
                    ' The 192 products written here were already added into H133xx of 様式21HF42N by
                    ' the previous UPDATE.
                    strSQL += ",H19201 =  " & ゴ19201
                    strSQL += ",H19202 =  " & ゴ19202
                    strSQL += ",H19203 =  " & ゴ19203
                    strSQL += ",H19204 =  " & ゴ19204
                    ' The 195 products feed H136xx and the 198 products below feed H139xx, both in
                    ' 様式21HF42N, so these cells and those subtotals are written from the same
                    ' locals.
                    strSQL += ",H19501 =  " & ゴ19501
                    strSQL += ",H19502 =  " & ゴ19502
                    strSQL += ",H19503 =  " & ゴ19503
                    strSQL += ",H19504 =  " & ゴ19504
                    strSQL += ",H19801 =  " & ゴ19801
                    strSQL += ",H19802 =  " & ゴ19802
                    strSQL += ",H19803 =  " & ゴ19803
                    strSQL += ",H19804 =  " & ゴ19804
                    ' 様式21HF43N stores only products and their four-suffix sums. Its products feed
                    ' subtotals kept in the other two tables, so a change here also needs H093xx
                    ' to H099xx and H133xx to H139xx checked.
                    strSQL += ",H172I =  " & (ゴ17201 + ゴ17202 + ゴ17203 + ゴ17204)
                    strSQL += ",H175I =  " & (ゴ17501 + ゴ17502 + ゴ17503 + ゴ17504)
                    strSQL += ",H178I =  " & (ゴ17801 + ゴ17802 + ゴ17803 + ゴ17804)
                    ' H192I is one of the four parts of H133I in 様式21HF42N, just as H172I is one
                    ' of the four parts of H093I in 様式21HF4N.
                    strSQL += ",H192I =  " & (ゴ19201 + ゴ19202 + ゴ19203 + ゴ19204)
                    strSQL += ",H195I =  " & (ゴ19501 + ゴ19502 + ゴ19503 + ゴ19504)
                    ' H198I is the last SET entry. The where clause that follows starts with a
                    ' space and no comma, because every entry after the first brings its own
                    ' comma.
                    strSQL += ",H198I =  " & (ゴ19801 + ゴ19802 + ゴ19803 + ゴ19804)
                    ' 様式21HF43N row of the same join result.
                    strSQL += " where PKSEQ = " & dR1.Item("tb3_PKSEQ") & ";"

                    '更新データ
                    db.ExecuteSql(strSQL)

                End While
            End If
            基021F4続更 = True
        Catch ex As Exception
            ' The message is prefixed with the method name, and the original exception is kept as
            ' InnerException. Anything thrown by a lookup, a product or an UPDATE ends up here.
            Throw New Exception("基021F4続更 " & ex.Message, ex)
        Finally
            ' The reader is released whether the loop finished or threw, including after a failed
            ' UPDATE in the middle of the loop.
            If dR1 IsNot Nothing Then dR1.Dispose()
        End Try

    End Function

End Class
