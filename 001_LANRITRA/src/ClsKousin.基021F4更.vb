' Recomputes derived figures in 様式21HF4, 様式21HF42 and 様式21HF43, then writes them back. One select
' joins the three tables on 年度, 都道府県番号 and 保険者番号, filtered by gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, and
' limited either to gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ or to insurers flagged in 保険者マスタ. For each joined row, the loop
' uses Refer2 to fetch pairs of factors from 様式21HF3/HF32 and 様式21HF1/HF12/HF13 and multiplies
' them per column suffix 01–04. It then adds the products into subtotals, a grand total and row
' totals. Three UPDATEs keyed by each table's PKSEQ store the results, together with text copied
' through Refer.
Partial Public Class ClsKousin

    '**************************************
    'Touqi : 基021F4更
    'Hikisu: gikbn1 - 処理区分
    '**************************************
    Public Function 基021F4更(ByVal gikbn1 As Integer) As Boolean
        ' Starts as Nothing so the Finally block can tell whether ExecuteSql2 ever returned a
        ' reader before it tries to dispose one.
        Dim myReader As System.Data.Odbc.OdbcDataReader = Nothing
        基021F4更 = False
        ' Holds the single joined select. The per-row UPDATE text is built separately in SQL2
        ' inside the Try block.
        Dim SQL As String

        ' Filled from the row's 年度 column as a Date. Every Refer/Refer2 filter below embeds it
        ' inside quotes, so the filter text comes from VB's default Date-to-String conversion.
        Dim tb1_ﾈﾝﾄﾞ As Date         '年度
        ' Read from each row and appended unquoted into every lookup filter, so the row's value is
        ' compared numerically.
        Dim tb1_都道府県番号 As Decimal '都道府県番号
        ' Together with 年度 and 都道府県番号, this forms the three-part key that every lookup and join in
        ' this method uses.
        Dim tb1_保険者番号 As Decimal '保険者番号

        ' These four hold the H091 products for suffixes 01–04. They are declared at method level,
        ' while every other working value is declared inside the loop. Each one is reassigned on
        ' every row before it is read.
        Dim tb1_small_H09101 As Decimal
        Dim tb1_small_H09102 As Decimal
        Dim tb1_small_H09103 As Decimal
        Dim tb1_small_H09104 As Decimal

        ' Every column gets an alias prefixed with its table alias. The three tables share names
        ' such as PKSEQ and the key columns, and the reader below fetches them only through these
        ' aliases.
        SQL = "select "
        ' The three PKSEQ values are what each row's three UPDATE statements use in their WHERE
        ' clauses, so each update hits exactly the joined row it came from.
        SQL = SQL & " tb1.PKSEQ as tb1_PKSEQ"
        SQL = SQL & ",tb2.PKSEQ as tb2_PKSEQ"
        SQL = SQL & ",tb3.PKSEQ as tb3_PKSEQ"

        ' The loop reads these three key aliases and rebuilds a Refer/Refer2 filter from them for
        ' every value it fetches.
        SQL = SQL & ",tb1.年度 as tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 as tb1_保険者番号"

        SQL = SQL & ",tb1.H01001 as tb1_H01001"
        SQL = SQL & ",tb1.H01002 as tb1_H01002"
        SQL = SQL & ",tb1.H01003 as tb1_H01003"
        SQL = SQL & ",tb1.H01004 as tb1_H01004"
        SQL = SQL & ",tb1.H09101 as tb1_H09101"
        SQL = SQL & ",tb1.H09102 as tb1_H09102"
        SQL = SQL & ",tb1.H09103 as tb1_H09103"
        SQL = SQL & ",tb1.H09104 as tb1_H09104"
        SQL = SQL & ",tb1.H09201 as tb1_H09201"
        SQL = SQL & ",tb1.H09202 as tb1_H09202"
        SQL = SQL & ",tb1.H09203 as tb1_H09203"
        SQL = SQL & ",tb1.H09204 as tb1_H09204"
        SQL = SQL & ",tb1.H09301 as tb1_H09301"
        SQL = SQL & ",tb1.H09302 as tb1_H09302"
        SQL = SQL & ",tb1.H09303 as tb1_H09303"
        SQL = SQL & ",tb1.H09304 as tb1_H09304"
        SQL = SQL & ",tb1.H09401 as tb1_H09401"
        SQL = SQL & ",tb1.H09402 as tb1_H09402"
        SQL = SQL & ",tb1.H09403 as tb1_H09403"
        SQL = SQL & ",tb1.H09404 as tb1_H09404"
        SQL = SQL & ",tb1.H09501 as tb1_H09501"
        SQL = SQL & ",tb1.H09502 as tb1_H09502"
        SQL = SQL & ",tb1.H09503 as tb1_H09503"
        SQL = SQL & ",tb1.H09504 as tb1_H09504"
        SQL = SQL & ",tb1.H09601 as tb1_H09601"
        SQL = SQL & ",tb1.H09602 as tb1_H09602"
        SQL = SQL & ",tb1.H09603 as tb1_H09603"
        SQL = SQL & ",tb1.H09604 as tb1_H09604"
        SQL = SQL & ",tb1.H09701 as tb1_H09701"
        SQL = SQL & ",tb1.H09702 as tb1_H09702"
        SQL = SQL & ",tb1.H09703 as tb1_H09703"
        SQL = SQL & ",tb1.H09704 as tb1_H09704"
        SQL = SQL & ",tb1.H09801 as tb1_H09801"
        SQL = SQL & ",tb1.H09802 as tb1_H09802"
        SQL = SQL & ",tb1.H09803 as tb1_H09803"
        SQL = SQL & ",tb1.H09804 as tb1_H09804"
        SQL = SQL & ",tb1.H09901 as tb1_H09901"
        SQL = SQL & ",tb1.H09902 as tb1_H09902"
        SQL = SQL & ",tb1.H09903 as tb1_H09903"
        SQL = SQL & ",tb1.H09904 as tb1_H09904"
        SQL = SQL & ",tb1.H10001 as tb1_H10001"
        SQL = SQL & ",tb1.H10002 as tb1_H10002"
        SQL = SQL & ",tb1.H10003 as tb1_H10003"
        SQL = SQL & ",tb1.H10004 as tb1_H10004"
        ' The I-suffixed columns are row totals. The UPDATE below sets each one to the sum of the
        ' four 01–04 cells of the same group.
        SQL = SQL & ",tb1.H091I as tb1_H091I"
        SQL = SQL & ",tb1.H092I as tb1_H092I"
        SQL = SQL & ",tb1.H093I as tb1_H093I"
        SQL = SQL & ",tb1.H094I as tb1_H094I"
        SQL = SQL & ",tb1.H095I as tb1_H095I"
        SQL = SQL & ",tb1.H096I as tb1_H096I"
        SQL = SQL & ",tb1.H097I as tb1_H097I"
        SQL = SQL & ",tb1.H098I as tb1_H098I"
        SQL = SQL & ",tb1.H099I as tb1_H099I"
        SQL = SQL & ",tb1.H100I as tb1_H100I"
        SQL = SQL & ",tb1.省令8条 as tb1_省令8条"

        ' These tb2 columns match those the 様式21HF42 UPDATE assigns: H112/H115/H118 from the first
        ' half of the loop and the H13x/H15x groups from the ratio half.
        SQL = SQL & ",tb2.H11201 as tb2_H11201"
        SQL = SQL & ",tb2.H11202 as tb2_H11202"
        SQL = SQL & ",tb2.H11203 as tb2_H11203"
        SQL = SQL & ",tb2.H11204 as tb2_H11204"
        SQL = SQL & ",tb2.H11501 as tb2_H11501"
        SQL = SQL & ",tb2.H11502 as tb2_H11502"
        SQL = SQL & ",tb2.H11503 as tb2_H11503"
        SQL = SQL & ",tb2.H11504 as tb2_H11504"
        SQL = SQL & ",tb2.H11801 as tb2_H11801"
        SQL = SQL & ",tb2.H11802 as tb2_H11802"
        SQL = SQL & ",tb2.H11803 as tb2_H11803"
        SQL = SQL & ",tb2.H11804 as tb2_H11804"

        SQL = SQL & ",tb2.H13101 as tb2_H13101"
        SQL = SQL & ",tb2.H13102 as tb2_H13102"
        SQL = SQL & ",tb2.H13103 as tb2_H13103"
        SQL = SQL & ",tb2.H13104 as tb2_H13104"
        SQL = SQL & ",tb2.H13201 as tb2_H13201"
        SQL = SQL & ",tb2.H13202 as tb2_H13202"
        SQL = SQL & ",tb2.H13203 as tb2_H13203"
        SQL = SQL & ",tb2.H13204 as tb2_H13204"
        SQL = SQL & ",tb2.H15201 as tb2_H15201"
        SQL = SQL & ",tb2.H15202 as tb2_H15202"
        SQL = SQL & ",tb2.H15203 as tb2_H15203"
        SQL = SQL & ",tb2.H15204 as tb2_H15204"
        SQL = SQL & ",tb2.H13301 as tb2_H13301"
        SQL = SQL & ",tb2.H13302 as tb2_H13302"
        SQL = SQL & ",tb2.H13303 as tb2_H13303"
        SQL = SQL & ",tb2.H13304 as tb2_H13304"
        SQL = SQL & ",tb2.H13401 as tb2_H13401"
        SQL = SQL & ",tb2.H13402 as tb2_H13402"
        SQL = SQL & ",tb2.H13403 as tb2_H13403"
        SQL = SQL & ",tb2.H13404 as tb2_H13404"
        SQL = SQL & ",tb2.H13501 as tb2_H13501"
        SQL = SQL & ",tb2.H13502 as tb2_H13502"
        SQL = SQL & ",tb2.H13503 as tb2_H13503"
        SQL = SQL & ",tb2.H13504 as tb2_H13504"
        SQL = SQL & ",tb2.H15501 as tb2_H15501"
        SQL = SQL & ",tb2.H15502 as tb2_H15502"
        SQL = SQL & ",tb2.H15503 as tb2_H15503"
        SQL = SQL & ",tb2.H15504 as tb2_H15504"
        SQL = SQL & ",tb2.H13601 as tb2_H13601"
        SQL = SQL & ",tb2.H13602 as tb2_H13602"
        SQL = SQL & ",tb2.H13603 as tb2_H13603"
        SQL = SQL & ",tb2.H13604 as tb2_H13604"
        SQL = SQL & ",tb2.H13701 as tb2_H13701"
        SQL = SQL & ",tb2.H13702 as tb2_H13702"
        SQL = SQL & ",tb2.H13703 as tb2_H13703"
        SQL = SQL & ",tb2.H13704 as tb2_H13704"
        SQL = SQL & ",tb2.H13801 as tb2_H13801"
        SQL = SQL & ",tb2.H13802 as tb2_H13802"
        SQL = SQL & ",tb2.H13803 as tb2_H13803"
        SQL = SQL & ",tb2.H13804 as tb2_H13804"
        SQL = SQL & ",tb2.H15801 as tb2_H15801"
        SQL = SQL & ",tb2.H15802 as tb2_H15802"
        SQL = SQL & ",tb2.H15803 as tb2_H15803"
        SQL = SQL & ",tb2.H15804 as tb2_H15804"
        SQL = SQL & ",tb2.H13901 as tb2_H13901"
        SQL = SQL & ",tb2.H13902 as tb2_H13902"
        SQL = SQL & ",tb2.H13903 as tb2_H13903"
        SQL = SQL & ",tb2.H13904 as tb2_H13904"
        SQL = SQL & ",tb2.H14001 as tb2_H14001"
        SQL = SQL & ",tb2.H14002 as tb2_H14002"
        SQL = SQL & ",tb2.H14003 as tb2_H14003"
        SQL = SQL & ",tb2.H14004 as tb2_H14004"

        ' Row totals for 様式21HF42. Each is written as the sum of the four suffix cells of its
        ' group.
        SQL = SQL & ",tb2.H112I as tb2_H112I"
        SQL = SQL & ",tb2.H115I as tb2_H115I"
        SQL = SQL & ",tb2.H118I as tb2_H118I"
        SQL = SQL & ",tb2.H131I as tb2_H131I"
        SQL = SQL & ",tb2.H132I as tb2_H132I"
        SQL = SQL & ",tb2.H152I as tb2_H152I"
        SQL = SQL & ",tb2.H133I as tb2_H133I"
        SQL = SQL & ",tb2.H134I as tb2_H134I"
        SQL = SQL & ",tb2.H135I as tb2_H135I"
        SQL = SQL & ",tb2.H155I as tb2_H155I"
        SQL = SQL & ",tb2.H136I as tb2_H136I"
        SQL = SQL & ",tb2.H137I as tb2_H137I"
        SQL = SQL & ",tb2.H138I as tb2_H138I"
        SQL = SQL & ",tb2.H158I as tb2_H158I"
        SQL = SQL & ",tb2.H139I as tb2_H139I"
        SQL = SQL & ",tb2.H140I as tb2_H140I"

        ' These tb3 columns match those the 様式21HF43 UPDATE assigns: H172/H175/H178 from the first
        ' half and H192/H195/H198 from the ratio half, plus their row totals.
        SQL = SQL & ",tb3.H17201 as tb3_H17201"
        SQL = SQL & ",tb3.H17202 as tb3_H17202"
        SQL = SQL & ",tb3.H17203 as tb3_H17203"
        SQL = SQL & ",tb3.H17204 as tb3_H17204"
        SQL = SQL & ",tb3.H17501 as tb3_H17501"
        SQL = SQL & ",tb3.H17502 as tb3_H17502"
        SQL = SQL & ",tb3.H17503 as tb3_H17503"
        SQL = SQL & ",tb3.H17504 as tb3_H17504"
        SQL = SQL & ",tb3.H17801 as tb3_H17801"
        SQL = SQL & ",tb3.H17802 as tb3_H17802"
        SQL = SQL & ",tb3.H17803 as tb3_H17803"
        SQL = SQL & ",tb3.H17804 as tb3_H17804"
        SQL = SQL & ",tb3.H19201 as tb3_H19201"
        SQL = SQL & ",tb3.H19202 as tb3_H19202"
        SQL = SQL & ",tb3.H19203 as tb3_H19203"
        SQL = SQL & ",tb3.H19204 as tb3_H19204"
        SQL = SQL & ",tb3.H19501 as tb3_H19501"
        SQL = SQL & ",tb3.H19502 as tb3_H19502"
        SQL = SQL & ",tb3.H19503 as tb3_H19503"
        SQL = SQL & ",tb3.H19504 as tb3_H19504"
        SQL = SQL & ",tb3.H19801 as tb3_H19801"
        SQL = SQL & ",tb3.H19802 as tb3_H19802"
        SQL = SQL & ",tb3.H19803 as tb3_H19803"
        SQL = SQL & ",tb3.H19804 as tb3_H19804"
        SQL = SQL & ",tb3.H172I as tb3_H172I"
        SQL = SQL & ",tb3.H175I as tb3_H175I"
        SQL = SQL & ",tb3.H178I as tb3_H178I"
        SQL = SQL & ",tb3.H192I as tb3_H192I"
        SQL = SQL & ",tb3.H195I as tb3_H195I"
        SQL = SQL & ",tb3.H198I as tb3_H198I"


        ' 様式21HF4 drives the query. Its year, prefecture and insurer select the rows, and its key
        ' values are passed on to every lookup.
        SQL = SQL & " from 様式21HF4 as tb1"

        ' This is an inner join, so a 様式21HF4 row is processed only when a 様式21HF42 row with the
        ' same three keys exists. If several match, the 様式21HF4 row comes back once per match, and
        ' each copy is processed in turn.
        SQL = SQL & " inner join 様式21HF42 as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"

        ' The same rule applies to 様式21HF43. All three tables must hold the key for the row to be
        ' recalculated; otherwise none of its three tables is updated.
        SQL = SQL & " inner join 様式21HF43 as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        ' The year filter uses gﾈﾝﾄﾞ as a quoted literal.
        SQL = SQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        ' The prefecture filter is appended unquoted, so it relies on gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ converting to
        ' plain digits.
        SQL = SQL & "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' gikbn1 is written into the SQL as a literal, so "0 = 0" or "1 = 0" becomes a constant
        ' test that turns one branch on. With gikbn1 = 0, only the insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is
        ' selected.
        SQL = SQL & "  and  (( " & gikbn1.ToString & " = 0 " & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"

        ' With gikbn1 = 1, every insurer in the prefecture passes if the subquery below yields 1.
        ' For any other value both branches are false, no rows come back, and the method still
        ' returns True without updating anything.
        SQL = SQL & "  or  ( " & gikbn1.ToString & "= 1 "
        ' The scalar subquery reads SEL from 保険者マスタ, matching TCD/HCD to the row's prefecture and
        ' insurer. An insurer with no master row gives NULL, which is not equal to 1, so that
        ' insurer is skipped.
        SQL = SQL & " and   (select SEL from 保険者マスタ where TCD =  tb1.都道府県番号  and  HCD = tb1.保険者番号)  = 1)) "

        Try
            ' Runs the select and keeps the reader open for the whole loop. The UPDATEs below are
            ' sent through db.ExecuteSql while this reader is still being read.
            myReader = db.ExecuteSql2(SQL)
            ' Reused for the three UPDATE statements of each row. It is rebuilt from scratch
            ' before each one.
            Dim SQL2 As String

            ' With no matching rows the loop is skipped entirely, and control still reaches the
            ' line that sets the result to True.
            If myReader.HasRows Then
                ' Each pass handles one joined row. It computes every value from freshly fetched
                ' factors, then updates 様式21HF4, 様式21HF42 and 様式21HF43 in that order.
                Do While myReader.Read

                    ' The three key values are copied out first. Every Refer2 and Refer filter
                    ' below is rebuilt from them.
                    tb1_ﾈﾝﾄﾞ = myReader("tb1_年度")         '年度
                    tb1_都道府県番号 = myReader("tb1_都道府県番号") '都道府県番号
                    ' In the H091 block that follows, each cell is the value of a 様式21HF3 H078
                    ' column times the value of a 様式21HF1 H017 column with the same suffix. For
                    ' example, H07801 = 3 and H01701 = 5 give H09101 = 15.
                    tb1_保険者番号 = myReader("tb1_保険者番号") '保険者番号

                    'H0910
                    tb1_small_H09101 = Refer2("様式21HF3", "H07801", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01701", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' The last two digits choose the column in both source tables. Suffix 02 pairs
                    ' H07802 with H01702, and 03 and 04 follow the same rule.
                    tb1_small_H09102 = Refer2("様式21HF3", "H07802", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01702", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09103 = Refer2("様式21HF3", "H07803", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01703", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09104 = Refer2("様式21HF3", "H07804", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01704", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H0920
                    Dim tb1_small_H09201 As Decimal
                    ' H092 cells pair 様式21HF3 H088 with 様式21HF1 H013 per suffix. For example,
                    ' H08801 = 2 and H01301 = 5 give H09201 = 10.
                    Dim tb1_small_H09202 As Decimal
                    Dim tb1_small_H09203 As Decimal
                    Dim tb1_small_H09204 As Decimal

                    ' Each operand is fetched by its own Refer2 call with the same three-key
                    ' filter text, so every cell here costs two lookups for this row.
                    tb1_small_H09201 = Refer2("様式21HF3", "H08801", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01301", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09202 = Refer2("様式21HF3", "H08802", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01302", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09203 = Refer2("様式21HF3", "H08803", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01303", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09204 = Refer2("様式21HF3", "H08804", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01304", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H1120
                    Dim tb1_small_H11201 As Decimal
                    ' H112 cells pair 様式21HF32 H098 with 様式21HF12 H023. They are stored in
                    ' 様式21HF42, but they also feed the 様式21HF4 subtotal H093 below.
                    Dim tb1_small_H11202 As Decimal
                    Dim tb1_small_H11203 As Decimal
                    Dim tb1_small_H11204 As Decimal

                    ' If the key filter for 様式21HF32 or 様式21HF12 is changed here, the matching
                    ' filters in the ratio half must be changed too, because they reuse the same
                    ' tables.
                    tb1_small_H11201 = Refer2("様式21HF32", "H09801", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02301", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H11202 = Refer2("様式21HF32", "H09802", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02302", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H11203 = Refer2("様式21HF32", "H09803", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02303", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H11204 = Refer2("様式21HF32", "H09804", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02304", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H1720
                    Dim tb1_small_H17201 As Decimal
                    ' H172 cells pair 様式21HF32 H108 with 様式21HF13 H093. They are stored in
                    ' 様式21HF43 and are also added into the 様式21HF4 subtotal H093.
                    Dim tb1_small_H17202 As Decimal
                    Dim tb1_small_H17203 As Decimal
                    Dim tb1_small_H17204 As Decimal

                    ' 様式21HF13's H093 column shares its name with the 様式21HF4 subtotal computed
                    ' next, but here it is only a factor read from the other table.
                    tb1_small_H17201 = Refer2("様式21HF32", "H10801", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09301", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H17202 = Refer2("様式21HF32", "H10802", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09302", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H17203 = Refer2("様式21HF32", "H10803", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09303", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H17204 = Refer2("様式21HF32", "H10804", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09304", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H0930
                    Dim tb1_small_H09301 As Decimal
                    ' Subtotal H093 adds the four product groups of the same suffix. It must come
                    ' after H091, H092, H112 and H172 are all assigned for this row.
                    Dim tb1_small_H09302 As Decimal
                    Dim tb1_small_H09303 As Decimal
                    Dim tb1_small_H09304 As Decimal

                    ' For example, H09101 = 15, H09201 = 10, H11201 = 4 and H17201 = 1 give H09301
                    ' = 30.
                    tb1_small_H09301 = tb1_small_H09101 + tb1_small_H09201 + tb1_small_H11201 + tb1_small_H17201
                    tb1_small_H09302 = tb1_small_H09102 + tb1_small_H09202 + tb1_small_H11202 + tb1_small_H17202
                    tb1_small_H09303 = tb1_small_H09103 + tb1_small_H09203 + tb1_small_H11203 + tb1_small_H17203
                    tb1_small_H09304 = tb1_small_H09104 + tb1_small_H09204 + tb1_small_H11204 + tb1_small_H17204

                    'H0940
                    Dim tb1_small_H09401 As Decimal
                    ' H094 cells pair 様式21HF3 H079 with 様式21HF1 H018 per suffix. This is the first
                    ' group of the second subtotal, H096.
                    Dim tb1_small_H09402 As Decimal
                    Dim tb1_small_H09403 As Decimal
                    Dim tb1_small_H09404 As Decimal

                    ' For example, H07901 = 4 and H01801 = 2 give H09401 = 8.
                    tb1_small_H09401 = Refer2("様式21HF3", "H07901", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01801", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09402 = Refer2("様式21HF3", "H07902", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01802", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09403 = Refer2("様式21HF3", "H07903", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01803", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09404 = Refer2("様式21HF3", "H07904", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01804", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H0950
                    Dim tb1_small_H09501 As Decimal
                    ' H095 cells pair 様式21HF3 H089 with 様式21HF1 H014 per suffix.
                    Dim tb1_small_H09502 As Decimal
                    Dim tb1_small_H09503 As Decimal
                    Dim tb1_small_H09504 As Decimal

                    tb1_small_H09501 = Refer2("様式21HF3", "H08901", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01401", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09502 = Refer2("様式21HF3", "H08902", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01402", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09503 = Refer2("様式21HF3", "H08903", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01403", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09504 = Refer2("様式21HF3", "H08904", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01404", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H1150
                    Dim tb1_small_H11501 As Decimal
                    ' H115 cells pair 様式21HF32 H099 with 様式21HF12 H024. They are written to
                    ' 様式21HF42 and added into H096.
                    Dim tb1_small_H11502 As Decimal
                    Dim tb1_small_H11503 As Decimal
                    Dim tb1_small_H11504 As Decimal

                    tb1_small_H11501 = Refer2("様式21HF32", "H09901", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02401", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H11502 = Refer2("様式21HF32", "H09902", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02402", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H11503 = Refer2("様式21HF32", "H09903", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02403", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H11504 = Refer2("様式21HF32", "H09904", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02404", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H1750
                    Dim tb1_small_H17501 As Decimal
                    ' H175 cells pair 様式21HF32 H109 with 様式21HF13 H094. They are written to
                    ' 様式21HF43 and added into H096.
                    Dim tb1_small_H17502 As Decimal
                    Dim tb1_small_H17503 As Decimal
                    Dim tb1_small_H17504 As Decimal

                    tb1_small_H17501 = Refer2("様式21HF32", "H10901", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09401", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H17502 = Refer2("様式21HF32", "H10902", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09402", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H17503 = Refer2("様式21HF32", "H10903", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09403", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H17504 = Refer2("様式21HF32", "H10904", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09404", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H0960
                    Dim tb1_small_H09601 As Decimal
                    ' Subtotal H096 mirrors H093. It adds H094, H095, H115 and H175 of the same
                    ' suffix and must follow all four of those assignments.
                    Dim tb1_small_H09602 As Decimal
                    Dim tb1_small_H09603 As Decimal
                    Dim tb1_small_H09604 As Decimal

                    ' For example, H09401 = 8, H09501 = 3, H11501 = 1 and H17501 = 0 give H09601 =
                    ' 12.
                    tb1_small_H09601 = tb1_small_H09401 + tb1_small_H09501 + tb1_small_H11501 + tb1_small_H17501
                    tb1_small_H09602 = tb1_small_H09402 + tb1_small_H09502 + tb1_small_H11502 + tb1_small_H17502
                    tb1_small_H09603 = tb1_small_H09403 + tb1_small_H09503 + tb1_small_H11503 + tb1_small_H17503
                    tb1_small_H09604 = tb1_small_H09404 + tb1_small_H09504 + tb1_small_H11504 + tb1_small_H17504

                    'H0970
                    Dim tb1_small_H09701 As Decimal
                    ' H097 cells pair 様式21HF3 H080 with 様式21HF1 H019 per suffix. This opens the
                    ' third subtotal, H099.
                    Dim tb1_small_H09702 As Decimal
                    Dim tb1_small_H09703 As Decimal
                    Dim tb1_small_H09704 As Decimal

                    tb1_small_H09701 = Refer2("様式21HF3", "H08001", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01901", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09702 = Refer2("様式21HF3", "H08002", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01902", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09703 = Refer2("様式21HF3", "H08003", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01903", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09704 = Refer2("様式21HF3", "H08004", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01904", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H0980
                    Dim tb1_small_H09801 As Decimal
                    ' H098 cells pair 様式21HF3 H090 with 様式21HF1 H015 per suffix.
                    Dim tb1_small_H09802 As Decimal
                    Dim tb1_small_H09803 As Decimal
                    Dim tb1_small_H09804 As Decimal

                    tb1_small_H09801 = Refer2("様式21HF3", "H09001", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01501", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09802 = Refer2("様式21HF3", "H09002", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01502", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09803 = Refer2("様式21HF3", "H09003", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01503", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H09804 = Refer2("様式21HF3", "H09004", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF1", "H01504", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H1180
                    Dim tb1_small_H11801 As Decimal
                    ' H118 cells pair 様式21HF32 H100 with 様式21HF12 H025. They are stored in
                    ' 様式21HF42.
                    Dim tb1_small_H11802 As Decimal
                    Dim tb1_small_H11803 As Decimal
                    Dim tb1_small_H11804 As Decimal

                    tb1_small_H11801 = Refer2("様式21HF32", "H10001", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02501", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H11802 = Refer2("様式21HF32", "H10002", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02502", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H11803 = Refer2("様式21HF32", "H10003", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02503", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H11804 = Refer2("様式21HF32", "H10004", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H02504", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H1780
                    Dim tb1_small_H17801 As Decimal
                    ' H178 cells pair 様式21HF32 H110 with 様式21HF13 H095. They are stored in
                    ' 様式21HF43.
                    Dim tb1_small_H17802 As Decimal
                    Dim tb1_small_H17803 As Decimal
                    Dim tb1_small_H17804 As Decimal

                    tb1_small_H17801 = Refer2("様式21HF32", "H11001", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09501", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H17802 = Refer2("様式21HF32", "H11002", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09502", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H17803 = Refer2("様式21HF32", "H11003", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09503", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb1_small_H17804 = Refer2("様式21HF32", "H11004", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H09504", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H0990
                    Dim tb1_small_H09901 As Decimal
                    ' Subtotal H099 adds H097, H098, H118 and H178 per suffix, so all four blocks
                    ' above must already be assigned.
                    Dim tb1_small_H09902 As Decimal
                    Dim tb1_small_H09903 As Decimal
                    Dim tb1_small_H09904 As Decimal

                    ' For example, H09701 = 5, H09801 = 2, H11801 = 1 and H17801 = 0 give H09901 =
                    ' 8.
                    tb1_small_H09901 = tb1_small_H09701 + tb1_small_H09801 + tb1_small_H11801 + tb1_small_H17801
                    tb1_small_H09902 = tb1_small_H09702 + tb1_small_H09802 + tb1_small_H11802 + tb1_small_H17802
                    tb1_small_H09903 = tb1_small_H09703 + tb1_small_H09803 + tb1_small_H11803 + tb1_small_H17803
                    tb1_small_H09904 = tb1_small_H09704 + tb1_small_H09804 + tb1_small_H11804 + tb1_small_H17804

                    'H1000
                    Dim tb1_small_H10001 As Decimal
                    ' Grand total H100 is the sum of the three subtotals per suffix, so it depends
                    ' on all twelve product groups computed above.
                    Dim tb1_small_H10002 As Decimal
                    Dim tb1_small_H10003 As Decimal
                    Dim tb1_small_H10004 As Decimal

                    ' With the running example, H09301 = 30, H09601 = 12 and H09901 = 8 give
                    ' H10001 = 50.
                    tb1_small_H10001 = tb1_small_H09301 + tb1_small_H09601 + tb1_small_H09901
                    tb1_small_H10002 = tb1_small_H09302 + tb1_small_H09602 + tb1_small_H09902
                    tb1_small_H10003 = tb1_small_H09303 + tb1_small_H09603 + tb1_small_H09903
                    tb1_small_H10004 = tb1_small_H09304 + tb1_small_H09604 + tb1_small_H09904


                    '***********************
                    'ここから割合部分の計算
                    '***********************

                    'H13101割合分
                    Dim tb11_small_H13101 As Decimal
                    ' The ratio half reuses the same first-factor columns as the first half (H078,
                    ' H088, H079, H089, H080 and H090 of 様式21HF3; H098–H110 of 様式21HF32). Only the
                    ' second factor changes. Those first factors are fetched again, so a change to
                    ' their column mapping has to be made in both halves.
                    Dim tb11_small_H13102 As Decimal
                    Dim tb11_small_H13103 As Decimal
                    Dim tb11_small_H13104 As Decimal

                    ' H131 cells pair 様式21HF3 H078 with 様式21HF12 H057 per suffix. For example,
                    ' H07801 = 3 and H05701 = 2 give H13101 = 6.
                    tb11_small_H13101 = Refer2("様式21HF3", "H07801", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05701", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13102 = Refer2("様式21HF3", "H07802", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05702", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13103 = Refer2("様式21HF3", "H07803", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05703", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13104 = Refer2("様式21HF3", "H07804", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05704", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H13201割合分
                    Dim tb11_small_H13201 As Decimal
                    ' H132 cells pair 様式21HF3 H088 with 様式21HF12 H053. Note that the second-factor
                    ' columns are not in ascending order relative to H131.
                    Dim tb11_small_H13202 As Decimal
                    Dim tb11_small_H13203 As Decimal
                    Dim tb11_small_H13204 As Decimal

                    tb11_small_H13201 = Refer2("様式21HF3", "H08801", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05301", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13202 = Refer2("様式21HF3", "H08802", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05302", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13203 = Refer2("様式21HF3", "H08803", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05303", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13204 = Refer2("様式21HF3", "H08804", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05304", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H15201割合分
                    Dim tb11_small_H15201 As Decimal
                    ' H152 cells pair 様式21HF32 H098 with 様式21HF12 H063. They are stored in
                    ' 様式21HF42 next to the H13x groups.
                    Dim tb11_small_H15202 As Decimal
                    Dim tb11_small_H15203 As Decimal
                    Dim tb11_small_H15204 As Decimal

                    tb11_small_H15201 = Refer2("様式21HF32", "H09801", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06301", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H15202 = Refer2("様式21HF32", "H09802", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06302", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H15203 = Refer2("様式21HF32", "H09803", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06303", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H15204 = Refer2("様式21HF32", "H09804", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06304", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H19201割合分
                    Dim tb11_small_H19201 As Decimal
                    ' H192 cells pair 様式21HF32 H108 with 様式21HF13 H113. They are stored in
                    ' 様式21HF43, yet also added into H133 in 様式21HF42.
                    Dim tb11_small_H19202 As Decimal
                    Dim tb11_small_H19203 As Decimal
                    Dim tb11_small_H19204 As Decimal

                    tb11_small_H19201 = Refer2("様式21HF32", "H10801", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11301", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H19202 = Refer2("様式21HF32", "H10802", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11302", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H19203 = Refer2("様式21HF32", "H10803", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11303", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H19204 = Refer2("様式21HF32", "H10804", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11304", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H13301値取得
                    Dim tb11_small_H13301 As Decimal
                    ' Subtotal H133 adds H131, H132, H152 and H192 per suffix, the same shape as
                    ' H093 in the first half.
                    Dim tb11_small_H13302 As Decimal
                    Dim tb11_small_H13303 As Decimal
                    Dim tb11_small_H13304 As Decimal

                    ' For example, H13101 = 6, H13201 = 4, H15201 = 2 and H19201 = 1 give H13301 =
                    ' 13.
                    tb11_small_H13301 = tb11_small_H13101 + tb11_small_H13201 + tb11_small_H15201 + tb11_small_H19201
                    tb11_small_H13302 = tb11_small_H13102 + tb11_small_H13202 + tb11_small_H15202 + tb11_small_H19202
                    tb11_small_H13303 = tb11_small_H13103 + tb11_small_H13203 + tb11_small_H15203 + tb11_small_H19203
                    tb11_small_H13304 = tb11_small_H13104 + tb11_small_H13204 + tb11_small_H15204 + tb11_small_H19204

                    'H13401割合分
                    Dim tb11_small_H13401 As Decimal
                    ' H134 cells pair 様式21HF3 H079 with 様式21HF12 H058 per suffix.
                    Dim tb11_small_H13402 As Decimal
                    Dim tb11_small_H13403 As Decimal
                    Dim tb11_small_H13404 As Decimal

                    tb11_small_H13401 = Refer2("様式21HF3", "H07901", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05801", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13402 = Refer2("様式21HF3", "H07902", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05802", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13403 = Refer2("様式21HF3", "H07903", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05803", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13404 = Refer2("様式21HF3", "H07904", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05804", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H13501割合分
                    Dim tb11_small_H13501 As Decimal
                    ' H135 cells pair 様式21HF3 H089 with 様式21HF12 H054 per suffix.
                    Dim tb11_small_H13502 As Decimal
                    Dim tb11_small_H13503 As Decimal
                    Dim tb11_small_H13504 As Decimal

                    tb11_small_H13501 = Refer2("様式21HF3", "H08901", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05401", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13502 = Refer2("様式21HF3", "H08902", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05402", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13503 = Refer2("様式21HF3", "H08903", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05403", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13504 = Refer2("様式21HF3", "H08904", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05404", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H15501割合分
                    Dim tb11_small_H15501 As Decimal
                    ' H155 cells pair 様式21HF32 H099 with 様式21HF12 H064. They are stored in
                    ' 様式21HF42.
                    Dim tb11_small_H15502 As Decimal
                    Dim tb11_small_H15503 As Decimal
                    Dim tb11_small_H15504 As Decimal

                    tb11_small_H15501 = Refer2("様式21HF32", "H09901", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06401", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H15502 = Refer2("様式21HF32", "H09902", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06402", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H15503 = Refer2("様式21HF32", "H09903", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06403", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H15504 = Refer2("様式21HF32", "H09904", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06404", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H19501割合分
                    Dim tb11_small_H19501 As Decimal
                    ' H195 cells pair 様式21HF32 H109 with 様式21HF13 H114. They are stored in
                    ' 様式21HF43.
                    Dim tb11_small_H19502 As Decimal
                    Dim tb11_small_H19503 As Decimal
                    Dim tb11_small_H19504 As Decimal

                    tb11_small_H19501 = Refer2("様式21HF32", "H10901", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11401", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H19502 = Refer2("様式21HF32", "H10902", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11402", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H19503 = Refer2("様式21HF32", "H10903", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11403", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H19504 = Refer2("様式21HF32", "H10904", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11404", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H13601値取得
                    Dim tb11_small_H13601 As Decimal
                    ' Subtotal H136 adds H134, H135, H155 and H195 per suffix and must follow
                    ' those four blocks.
                    Dim tb11_small_H13602 As Decimal
                    Dim tb11_small_H13603 As Decimal
                    Dim tb11_small_H13604 As Decimal

                    tb11_small_H13601 = tb11_small_H13401 + tb11_small_H13501 + tb11_small_H15501 + tb11_small_H19501
                    tb11_small_H13602 = tb11_small_H13402 + tb11_small_H13502 + tb11_small_H15502 + tb11_small_H19502
                    tb11_small_H13603 = tb11_small_H13403 + tb11_small_H13503 + tb11_small_H15503 + tb11_small_H19503
                    tb11_small_H13604 = tb11_small_H13404 + tb11_small_H13504 + tb11_small_H15504 + tb11_small_H19504

                    'H13701割合分
                    Dim tb11_small_H13701 As Decimal
                    ' H137 cells pair 様式21HF3 H080 with 様式21HF12 H059 per suffix.
                    Dim tb11_small_H13702 As Decimal
                    Dim tb11_small_H13703 As Decimal
                    Dim tb11_small_H13704 As Decimal

                    tb11_small_H13701 = Refer2("様式21HF3", "H08001", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05901", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13702 = Refer2("様式21HF3", "H08002", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05902", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13703 = Refer2("様式21HF3", "H08003", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05903", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13704 = Refer2("様式21HF3", "H08004", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05904", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H13801割合分
                    Dim tb11_small_H13801 As Decimal
                    ' H138 cells pair 様式21HF3 H090 with 様式21HF12 H055 per suffix.
                    Dim tb11_small_H13802 As Decimal
                    Dim tb11_small_H13803 As Decimal
                    Dim tb11_small_H13804 As Decimal

                    tb11_small_H13801 = Refer2("様式21HF3", "H09001", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05501", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13802 = Refer2("様式21HF3", "H09002", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05502", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13803 = Refer2("様式21HF3", "H09003", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05503", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H13804 = Refer2("様式21HF3", "H09004", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H05504", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H15801割合分
                    Dim tb11_small_H15801 As Decimal
                    ' H158 cells pair 様式21HF32 H100 with 様式21HF12 H065. They are stored in
                    ' 様式21HF42.
                    Dim tb11_small_H15802 As Decimal
                    Dim tb11_small_H15803 As Decimal
                    Dim tb11_small_H15804 As Decimal

                    tb11_small_H15801 = Refer2("様式21HF32", "H10001", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06501", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H15802 = Refer2("様式21HF32", "H10002", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06502", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H15803 = Refer2("様式21HF32", "H10003", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06503", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H15804 = Refer2("様式21HF32", "H10004", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF12", "H06504", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H19801割合分
                    Dim tb11_small_H19801 As Decimal
                    ' H198 cells pair 様式21HF32 H110 with 様式21HF13 H115. They are stored in
                    ' 様式21HF43.
                    Dim tb11_small_H19802 As Decimal
                    Dim tb11_small_H19803 As Decimal
                    Dim tb11_small_H19804 As Decimal

                    tb11_small_H19801 = Refer2("様式21HF32", "H11001", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11501", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H19802 = Refer2("様式21HF32", "H11002", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11502", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H19803 = Refer2("様式21HF32", "H11003", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11503", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    tb11_small_H19804 = Refer2("様式21HF32", "H11004", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "") _
                                            * Refer2("様式21HF13", "H11504", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                            & " And 都道府県番号 = " & tb1_都道府県番号 _
                                            & " And 保険者番号 = " & tb1_保険者番号, "")

                    'H13901値取得
                    Dim tb11_small_H13901 As Decimal
                    ' Subtotal H139 adds H137, H138, H158 and H198 per suffix.
                    Dim tb11_small_H13902 As Decimal
                    Dim tb11_small_H13903 As Decimal
                    Dim tb11_small_H13904 As Decimal

                    tb11_small_H13901 = tb11_small_H13701 + tb11_small_H13801 + tb11_small_H15801 + tb11_small_H19801
                    tb11_small_H13902 = tb11_small_H13702 + tb11_small_H13802 + tb11_small_H15802 + tb11_small_H19802
                    tb11_small_H13903 = tb11_small_H13703 + tb11_small_H13803 + tb11_small_H15803 + tb11_small_H19803
                    tb11_small_H13904 = tb11_small_H13704 + tb11_small_H13804 + tb11_small_H15804 + tb11_small_H19804

                    '合計値
                    'H14001値取得
                    Dim tb11_small_H14001 As Decimal
                    ' Grand total H140 of the ratio half is the sum of H133, H136 and H139,
                    ' mirroring H100 in the first half.
                    Dim tb11_small_H14002 As Decimal
                    Dim tb11_small_H14003 As Decimal
                    Dim tb11_small_H14004 As Decimal

                    ' For example, H13301 = 13, H13601 = 7 and H13901 = 5 give H14001 = 25.
                    tb11_small_H14001 = tb11_small_H13301 + tb11_small_H13601 + tb11_small_H13901
                    tb11_small_H14002 = tb11_small_H13302 + tb11_small_H13602 + tb11_small_H13902
                    tb11_small_H14003 = tb11_small_H13303 + tb11_small_H13603 + tb11_small_H13903
                    tb11_small_H14004 = tb11_small_H13304 + tb11_small_H13604 + tb11_small_H13904

                    '**************************************************
                    '********************以下UPDATE********************
                    '**************************************************
                    '------------------------------------
                    '様式21HF4
                    '------------------------------------
                    SQL2 = "UPDATE 様式21HF4 SET "

                    ' H01001–H01004 are not computed. They are copied as text from the same-keyed
                    ' 様式21HF2 row. Every single quote is doubled so the value stays inside the SQL
                    ' string literal built around it.
                    SQL2 = SQL2 & " H01001 =  '" & Replace(Refer("様式21HF2", "H01001", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                                                                        & " And 都道府県番号 = " & tb1_都道府県番号 _
                                                                                        & " And 保険者番号 = " & tb1_保険者番号, ""), "'", "''") & "'"

                    ' This copy follows the same pattern: the value is fetched with Refer, its
                    ' quotes are doubled, and it is wrapped in quotes. Only the column name
                    ' changes from one line to the next.
                    SQL2 = SQL2 & ",H01002 =  '" & Replace(Refer("様式21HF2", "H01002", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                                                                       & " And 都道府県番号 = " & tb1_都道府県番号 _
                                                                                       & " And 保険者番号 = " & tb1_保険者番号, ""), "'", "''") & "'"

                    SQL2 = SQL2 & ",H01003 =  '" & Replace(Refer("様式21HF2", "H01003", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                                                                      & " And 都道府県番号 = " & tb1_都道府県番号 _
                                                                                      & " And 保険者番号 = " & tb1_保険者番号, ""), "'", "''") & "'"

                    SQL2 = SQL2 & ",H01004 =  '" & Replace(Refer("様式21HF2", "H01004", "年度 = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                                                                       & " And 都道府県番号 = " & tb1_都道府県番号 _
                                                                                       & " And 保険者番号 = " & tb1_保険者番号, ""), "'", "''") & "'"

                    ' Computed Decimals are appended without quotes. Each value reaches the SQL
                    ' text through VB's default Decimal-to-String conversion.
                    SQL2 = SQL2 & ",H09101 =  " & tb1_small_H09101
                    SQL2 = SQL2 & ",H09102 =  " & tb1_small_H09102
                    SQL2 = SQL2 & ",H09103 =  " & tb1_small_H09103
                    SQL2 = SQL2 & ",H09104 =  " & tb1_small_H09104

                    SQL2 = SQL2 & ",H09201 =  " & tb1_small_H09201
                    SQL2 = SQL2 & ",H09202 =  " & tb1_small_H09202
                    SQL2 = SQL2 & ",H09203 =  " & tb1_small_H09203
                    SQL2 = SQL2 & ",H09204 =  " & tb1_small_H09204

                    ' The subtotal is written in the same statement as its parts, so after this
                    ' UPDATE 様式21HF4 holds H093 consistent with H091 and H092 for this row.
                    SQL2 = SQL2 & ",H09301 =  " & tb1_small_H09301
                    SQL2 = SQL2 & ",H09302 =  " & tb1_small_H09302
                    SQL2 = SQL2 & ",H09303 =  " & tb1_small_H09303
                    SQL2 = SQL2 & ",H09304 =  " & tb1_small_H09304

                    SQL2 = SQL2 & ",H09401 =  " & tb1_small_H09401
                    SQL2 = SQL2 & ",H09402 =  " & tb1_small_H09402
                    SQL2 = SQL2 & ",H09403 =  " & tb1_small_H09403
                    SQL2 = SQL2 & ",H09404 =  " & tb1_small_H09404

                    SQL2 = SQL2 & ",H09501 =  " & tb1_small_H09501
                    SQL2 = SQL2 & ",H09502 =  " & tb1_small_H09502
                    SQL2 = SQL2 & ",H09503 =  " & tb1_small_H09503
                    SQL2 = SQL2 & ",H09504 =  " & tb1_small_H09504

                    SQL2 = SQL2 & ",H09601 =  " & tb1_small_H09601
                    SQL2 = SQL2 & ",H09602 =  " & tb1_small_H09602
                    SQL2 = SQL2 & ",H09603 =  " & tb1_small_H09603
                    SQL2 = SQL2 & ",H09604 =  " & tb1_small_H09604

                    SQL2 = SQL2 & ",H09701 =  " & tb1_small_H09701
                    SQL2 = SQL2 & ",H09702 =  " & tb1_small_H09702
                    SQL2 = SQL2 & ",H09703 =  " & tb1_small_H09703
                    SQL2 = SQL2 & ",H09704 =  " & tb1_small_H09704

                    SQL2 = SQL2 & ",H09801 =  " & tb1_small_H09801
                    SQL2 = SQL2 & ",H09802 =  " & tb1_small_H09802
                    SQL2 = SQL2 & ",H09803 =  " & tb1_small_H09803
                    SQL2 = SQL2 & ",H09804 =  " & tb1_small_H09804

                    SQL2 = SQL2 & ",H09901 =  " & tb1_small_H09901
                    SQL2 = SQL2 & ",H09902 =  " & tb1_small_H09902
                    SQL2 = SQL2 & ",H09903 =  " & tb1_small_H09903
                    SQL2 = SQL2 & ",H09904 =  " & tb1_small_H09904

                    ' H100 is written together with the three subtotals it sums, so the stored
                    ' grand total matches the stored subtotals.
                    SQL2 = SQL2 & ",H10001 =  " & tb1_small_H10001
                    SQL2 = SQL2 & ",H10002 =  " & tb1_small_H10002
                    SQL2 = SQL2 & ",H10003 =  " & tb1_small_H10003
                    SQL2 = SQL2 & ",H10004 =  " & tb1_small_H10004


                    SQL2 = SQL2 & ",H091I =  " & (tb1_small_H09101 + tb1_small_H09102 + tb1_small_H09103 + tb1_small_H09104)
                    SQL2 = SQL2 & ",H092I =  " & (tb1_small_H09201 + tb1_small_H09202 + tb1_small_H09203 + tb1_small_H09204)
                    ' Because each H093 cell is the sum of four products, H093I also equals H091I
                    ' + H092I + the H112I written to 様式21HF42 + the H172I written to 様式21HF43.
                    SQL2 = SQL2 & ",H093I =  " & (tb1_small_H09301 + tb1_small_H09302 + tb1_small_H09303 + tb1_small_H09304)
                    SQL2 = SQL2 & ",H094I =  " & (tb1_small_H09401 + tb1_small_H09402 + tb1_small_H09403 + tb1_small_H09404)

                    SQL2 = SQL2 & ",H095I =  " & (tb1_small_H09501 + tb1_small_H09502 + tb1_small_H09503 + tb1_small_H09504)
                    SQL2 = SQL2 & ",H096I =  " & (tb1_small_H09601 + tb1_small_H09602 + tb1_small_H09603 + tb1_small_H09604)
                    SQL2 = SQL2 & ",H097I =  " & (tb1_small_H09701 + tb1_small_H09702 + tb1_small_H09703 + tb1_small_H09704)
                    SQL2 = SQL2 & ",H098I =  " & (tb1_small_H09801 + tb1_small_H09802 + tb1_small_H09803 + tb1_small_H09804)

                    SQL2 = SQL2 & ",H099I =  " & (tb1_small_H09901 + tb1_small_H09902 + tb1_small_H09903 + tb1_small_H09904)
                    ' H100I sums the four grand-total cells. It therefore equals H093I + H096I +
                    ' H099I for the same row.
                    SQL2 = SQL2 & ",H100I =  " & (tb1_small_H10001 + tb1_small_H10002 + tb1_small_H10003 + tb1_small_H10004)

                    ' 省令8条 comes from column 基盤 of 算定省令. That table's key columns are NENDO, TCD
                    ' and HCD, so the same three key values are matched under different column
                    ' names. The text gets the same quote doubling as the H010 copies.
                    SQL2 = SQL2 & ",省令8条 =  '" & Replace(Refer("算定省令", "基盤", "NENDO = '" & tb1_ﾈﾝﾄﾞ & "'" _
                                                                             & " And TCD = " & tb1_都道府県番号 _
                                                                             & " And HCD = " & tb1_保険者番号, ""), "'", "''") & "'"

                    ' The target is the row's own 様式21HF4 PKSEQ, read from the still-open reader.
                    ' Only the row that produced these values is changed.
                    SQL2 += " where PKSEQ = " & myReader("tb1_PKSEQ") & ";"

                    ' The 様式21HF4 statement is sent before the 様式21HF42 text is built. If a later
                    ' statement for this row throws, this one has already been sent, and this
                    ' method does not undo it.
                    db.ExecuteSql(SQL2)


                    'tb2テーブルアップデート
                    SQL2 = "UPDATE 様式21HF42 SET "
                    ' 様式21HF42 receives the first-half groups H112, H115 and H118 from the
                    ' tb1_small variables, followed by every ratio-half group except H192, H195
                    ' and H198.
                    SQL2 = SQL2 & " H11201 =  " & tb1_small_H11201
                    SQL2 = SQL2 & ",H11202 =  " & tb1_small_H11202
                    SQL2 = SQL2 & ",H11203 =  " & tb1_small_H11203
                    SQL2 = SQL2 & ",H11204 =  " & tb1_small_H11204

                    SQL2 = SQL2 & ",H11501 =  " & tb1_small_H11501
                    SQL2 = SQL2 & ",H11502 =  " & tb1_small_H11502
                    SQL2 = SQL2 & ",H11503 =  " & tb1_small_H11503
                    SQL2 = SQL2 & ",H11504 =  " & tb1_small_H11504

                    SQL2 = SQL2 & ",H11801 =  " & tb1_small_H11801
                    SQL2 = SQL2 & ",H11802 =  " & tb1_small_H11802
                    SQL2 = SQL2 & ",H11803 =  " & tb1_small_H11803
                    SQL2 = SQL2 & ",H11804 =  " & tb1_small_H11804

                    ' From here on, the values come from the ratio half (tb11_small variables).
                    ' These are the products using the 様式21HF12/HF13 columns H053–H065 and
                    ' H113–H115.
                    SQL2 = SQL2 & ",H13101 =  " & tb11_small_H13101
                    SQL2 = SQL2 & ",H13102 =  " & tb11_small_H13102
                    SQL2 = SQL2 & ",H13103 =  " & tb11_small_H13103
                    SQL2 = SQL2 & ",H13104 =  " & tb11_small_H13104

                    SQL2 = SQL2 & ",H13201 =  " & tb11_small_H13201
                    SQL2 = SQL2 & ",H13202 =  " & tb11_small_H13202
                    SQL2 = SQL2 & ",H13203 =  " & tb11_small_H13203
                    SQL2 = SQL2 & ",H13204 =  " & tb11_small_H13204

                    SQL2 = SQL2 & ",H15201 =  " & tb11_small_H15201
                    SQL2 = SQL2 & ",H15202 =  " & tb11_small_H15202
                    SQL2 = SQL2 & ",H15203 =  " & tb11_small_H15203
                    SQL2 = SQL2 & ",H15204 =  " & tb11_small_H15204

                    ' Subtotal H133 is stored beside its four parts, although H192 lives in
                    ' 様式21HF43 rather than in this table.
                    SQL2 = SQL2 & ",H13301 =  " & tb11_small_H13301
                    SQL2 = SQL2 & ",H13302 =  " & tb11_small_H13302
                    SQL2 = SQL2 & ",H13303 =  " & tb11_small_H13303
                    SQL2 = SQL2 & ",H13304 =  " & tb11_small_H13304

                    SQL2 = SQL2 & ",H13401 =  " & tb11_small_H13401
                    SQL2 = SQL2 & ",H13402 =  " & tb11_small_H13402
                    SQL2 = SQL2 & ",H13403 =  " & tb11_small_H13403
                    SQL2 = SQL2 & ",H13404 =  " & tb11_small_H13404

                    SQL2 = SQL2 & ",H13501 =  " & tb11_small_H13501
                    SQL2 = SQL2 & ",H13502 =  " & tb11_small_H13502
                    SQL2 = SQL2 & ",H13503 =  " & tb11_small_H13503
                    SQL2 = SQL2 & ",H13504 =  " & tb11_small_H13504

                    SQL2 = SQL2 & ",H15501 =  " & tb11_small_H15501
                    SQL2 = SQL2 & ",H15502 =  " & tb11_small_H15502
                    SQL2 = SQL2 & ",H15503 =  " & tb11_small_H15503
                    SQL2 = SQL2 & ",H15504 =  " & tb11_small_H15504

                    SQL2 = SQL2 & ",H13601 =  " & tb11_small_H13601
                    SQL2 = SQL2 & ",H13602 =  " & tb11_small_H13602
                    SQL2 = SQL2 & ",H13603 =  " & tb11_small_H13603
                    SQL2 = SQL2 & ",H13604 =  " & tb11_small_H13604

                    SQL2 = SQL2 & ",H13701 =  " & tb11_small_H13701
                    SQL2 = SQL2 & ",H13702 =  " & tb11_small_H13702
                    SQL2 = SQL2 & ",H13703 =  " & tb11_small_H13703
                    SQL2 = SQL2 & ",H13704 =  " & tb11_small_H13704

                    SQL2 = SQL2 & ",H13801 =  " & tb11_small_H13801
                    SQL2 = SQL2 & ",H13802 =  " & tb11_small_H13802
                    SQL2 = SQL2 & ",H13803 =  " & tb11_small_H13803
                    SQL2 = SQL2 & ",H13804 =  " & tb11_small_H13804

                    SQL2 = SQL2 & ",H15801 =  " & tb11_small_H15801
                    SQL2 = SQL2 & ",H15802 =  " & tb11_small_H15802
                    SQL2 = SQL2 & ",H15803 =  " & tb11_small_H15803
                    SQL2 = SQL2 & ",H15804 =  " & tb11_small_H15804

                    SQL2 = SQL2 & ",H13901 =  " & tb11_small_H13901
                    SQL2 = SQL2 & ",H13902 =  " & tb11_small_H13902
                    SQL2 = SQL2 & ",H13903 =  " & tb11_small_H13903
                    SQL2 = SQL2 & ",H13904 =  " & tb11_small_H13904

                    ' Grand total H140 is written in the same statement as H133, H136 and H139,
                    ' keeping the three consistent in storage.
                    SQL2 = SQL2 & ",H14001 =  " & tb11_small_H14001
                    SQL2 = SQL2 & ",H14002 =  " & tb11_small_H14002
                    SQL2 = SQL2 & ",H14003 =  " & tb11_small_H14003
                    SQL2 = SQL2 & ",H14004 =  " & tb11_small_H14004

                    SQL2 = SQL2 & ",H112I =  " & (tb1_small_H11201 + tb1_small_H11202 + tb1_small_H11203 + tb1_small_H11204)
                    SQL2 = SQL2 & ",H115I =  " & (tb1_small_H11501 + tb1_small_H11502 + tb1_small_H11503 + tb1_small_H11504)
                    SQL2 = SQL2 & ",H118I =  " & (tb1_small_H11801 + tb1_small_H11802 + tb1_small_H11803 + tb1_small_H11804)
                    SQL2 = SQL2 & ",H131I =  " & (tb11_small_H13101 + tb11_small_H13102 + tb11_small_H13103 + tb11_small_H13104)

                    SQL2 = SQL2 & ",H132I =  " & (tb11_small_H13201 + tb11_small_H13202 + tb11_small_H13203 + tb11_small_H13204)
                    SQL2 = SQL2 & ",H152I =  " & (tb11_small_H15201 + tb11_small_H15202 + tb11_small_H15203 + tb11_small_H15204)
                    ' Since each H133 cell is a sum, H133I equals H131I + H132I + H152I + the
                    ' H192I written to 様式21HF43.
                    SQL2 = SQL2 & ",H133I =  " & (tb11_small_H13301 + tb11_small_H13302 + tb11_small_H13303 + tb11_small_H13304)
                    SQL2 = SQL2 & ",H134I =  " & (tb11_small_H13401 + tb11_small_H13402 + tb11_small_H13403 + tb11_small_H13404)

                    SQL2 = SQL2 & ",H135I =  " & (tb11_small_H13501 + tb11_small_H13502 + tb11_small_H13503 + tb11_small_H13504)
                    SQL2 = SQL2 & ",H155I =  " & (tb11_small_H15501 + tb11_small_H15502 + tb11_small_H15503 + tb11_small_H15504)
                    SQL2 = SQL2 & ",H136I =  " & (tb11_small_H13601 + tb11_small_H13602 + tb11_small_H13603 + tb11_small_H13604)
                    SQL2 = SQL2 & ",H137I =  " & (tb11_small_H13701 + tb11_small_H13702 + tb11_small_H13703 + tb11_small_H13704)

                    SQL2 = SQL2 & ",H138I =  " & (tb11_small_H13801 + tb11_small_H13802 + tb11_small_H13803 + tb11_small_H13804)
                    SQL2 = SQL2 & ",H158I =  " & (tb11_small_H15801 + tb11_small_H15802 + tb11_small_H15803 + tb11_small_H15804)
                    SQL2 = SQL2 & ",H139I =  " & (tb11_small_H13901 + tb11_small_H13902 + tb11_small_H13903 + tb11_small_H13904)
                    ' H140I sums the four grand-total cells. It therefore equals H133I + H136I +
                    ' H139I for this row.
                    SQL2 = SQL2 & ",H140I =  " & (tb11_small_H14001 + tb11_small_H14002 + tb11_small_H14003 + tb11_small_H14004)

                    ' Keyed by the 様式21HF42 PKSEQ from the joined row. When several 様式21HF42 rows
                    ' matched the key, each one is updated on its own loop pass.
                    SQL2 += " where PKSEQ = " & myReader("tb2_PKSEQ") & ";"

                    ' This is the second of the three statements for the row, sent after the
                    ' 様式21HF4 update has already gone out.
                    db.ExecuteSql(SQL2)

                    'tb3テーブルアップデート
                    SQL2 = "UPDATE 様式21HF43 SET "
                    ' 様式21HF43 gets the first-half groups H172, H175 and H178 and the ratio-half
                    ' groups H192, H195 and H198. No subtotal or grand total is stored here; those
                    ' live in the other two tables.
                    SQL2 = SQL2 & " H17201 =  " & tb1_small_H17201
                    SQL2 = SQL2 & ",H17202 =  " & tb1_small_H17202
                    SQL2 = SQL2 & ",H17203 =  " & tb1_small_H17203
                    SQL2 = SQL2 & ",H17204 =  " & tb1_small_H17204

                    SQL2 = SQL2 & ",H17501 =  " & tb1_small_H17501
                    SQL2 = SQL2 & ",H17502 =  " & tb1_small_H17502
                    SQL2 = SQL2 & ",H17503 =  " & tb1_small_H17503
                    SQL2 = SQL2 & ",H17504 =  " & tb1_small_H17504

                    SQL2 = SQL2 & ",H17801 =  " & tb1_small_H17801
                    SQL2 = SQL2 & ",H17802 =  " & tb1_small_H17802
                    SQL2 = SQL2 & ",H17803 =  " & tb1_small_H17803
                    SQL2 = SQL2 & ",H17804 =  " & tb1_small_H17804

                    ' These ratio-half groups are the parts that were added into H133, H136 and
                    ' H139 in 様式21HF42.
                    SQL2 = SQL2 & ",H19201 =  " & tb11_small_H19201
                    SQL2 = SQL2 & ",H19202 =  " & tb11_small_H19202
                    SQL2 = SQL2 & ",H19203 =  " & tb11_small_H19203
                    SQL2 = SQL2 & ",H19204 =  " & tb11_small_H19204

                    SQL2 = SQL2 & ",H19501 =  " & tb11_small_H19501
                    SQL2 = SQL2 & ",H19502 =  " & tb11_small_H19502
                    SQL2 = SQL2 & ",H19503 =  " & tb11_small_H19503
                    SQL2 = SQL2 & ",H19504 =  " & tb11_small_H19504


                    SQL2 = SQL2 & ",H19801 =  " & tb11_small_H19801
                    SQL2 = SQL2 & ",H19802 =  " & tb11_small_H19802
                    SQL2 = SQL2 & ",H19803 =  " & tb11_small_H19803
                    SQL2 = SQL2 & ",H19804 =  " & tb11_small_H19804

                    ' Row totals for the six groups of this table, each the sum of the group's
                    ' four suffix cells.
                    SQL2 = SQL2 & ",H172I =  " & (tb1_small_H17201 + tb1_small_H17202 + tb1_small_H17203 + tb1_small_H17204)
                    SQL2 = SQL2 & ",H175I =  " & (tb1_small_H17501 + tb1_small_H17502 + tb1_small_H17503 + tb1_small_H17504)
                    SQL2 = SQL2 & ",H178I =  " & (tb1_small_H17801 + tb1_small_H17802 + tb1_small_H17803 + tb1_small_H17804)
                    SQL2 = SQL2 & ",H192I =  " & (tb11_small_H19201 + tb11_small_H19202 + tb11_small_H19203 + tb11_small_H19204)

                    SQL2 = SQL2 & ",H195I =  " & (tb11_small_H19501 + tb11_small_H19502 + tb11_small_H19503 + tb11_small_H19504)
                    SQL2 = SQL2 & ",H198I =  " & (tb11_small_H19801 + tb11_small_H19802 + tb11_small_H19803 + tb11_small_H19804)

                    ' Keyed by the 様式21HF43 PKSEQ carried through the join.
                    SQL2 += " where PKSEQ = " & myReader("tb3_PKSEQ") & ";"

                    ' This is the last statement for the row. Afterwards the loop moves to the
                    ' next joined row, and all values are recomputed from new lookups.
                    db.ExecuteSql(SQL2)

                Loop
            End If

            基021F4更 = True
            ' Leaving through Exit Function inside Try still runs the Finally block, so the reader
            ' is disposed on success as well.
            Exit Function

        Catch ex As Exception
            ' The exception is rethrown with the method name prepended and the original kept as
            ' the inner exception. A caller therefore never receives the initial False.
            Throw New Exception("基021F4更 " + ex.Message, ex)
        Finally
            ' The Nothing check covers the case where ExecuteSql2 itself threw before a reader was
            ' assigned.
            If myReader IsNot Nothing Then
                myReader.Dispose()
            End If
        End Try
    End Function

End Class
