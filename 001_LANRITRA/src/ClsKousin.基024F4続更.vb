Option Explicit On
Imports System.Data.Odbc

Partial Public Class ClsKousin

    ''' <summary>
    ''' Recomputes the derived amounts of 様式24HF04N, 様式24HF042N and 様式24HF043N for one insurer, or
    ''' for the selected insurers of a prefecture, and writes them back. It selects the joined rows
    ''' of the three tables. For each row it looks up factor columns in 様式24HF03N and 様式24HF032N and
    ''' in 様式24HF01N, 様式24HF012N and 様式24HF013N, multiplies them in pairs, adds the products into
    ''' subtotals and totals, and sends one UPDATE per table. It uses the class's db, Refer and
    ''' Refer2 members and reads gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, so those must hold the
    ''' wanted year, prefecture and insurer before the call.
    ''' </summary>
    Public Function 基024F4続更(ByVal gikbn1 As Integer) As Boolean
        ' Starts as Nothing so the Finally block can tell whether ExecuteSql2 returned a reader.
        ' If that call throws, RS24Z is still Nothing and Dispose is skipped.
        Dim RS24Z As OdbcDataReader = Nothing
        ' Set to True only after the loop completes. Because the Catch block always rethrows, the
        ' initial False is never what the caller receives.
        Dim RCD_as_Boolean As Boolean = False
        ' Holds the selection query. It is assembled in fragments and sent once, so every fragment
        ' must end or begin with a space or a comma to keep the keywords apart.
        Dim SQL As String = ""
        ' Reused for all three UPDATE statements of a joined row. Each statement starts with a
        ' plain assignment of "UPDATE ... SET", which discards the previous statement's text, so
        ' nothing carries over between tables or between rows.
        Dim x As String

        ' From this result the loop reads only the three PKSEQ values and tb1's 年度, 都道府県番号 and
        ' 保険者番号. Every stored amount is recomputed from the earlier sheets, not taken from the
        ' current row.
        SQL = "select "
        ' Each table's PKSEQ is read back by its alias in the WHERE clause of that table's UPDATE.
        ' An alias renamed here has to be renamed in the matching RS24Z lookup too, or the reader
        ' raises an error for the unknown column name.
        SQL = SQL & " tb1.PKSEQ as tb1_PKSEQ"
        SQL = SQL & ",tb2.PKSEQ as tb2_PKSEQ"
        SQL = SQL & ",tb3.PKSEQ as tb3_PKSEQ"
        ' Only tb1's copies of the key columns are selected. The join conditions make tb2 and tb3
        ' hold equal values for them, so one set of keys serves all three updates.
        SQL = SQL & ",tb1.年度 as tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 as tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 as tb1_保険者番号"

        ' Columns can be added to or dropped from this list without changing what is written. The
        ' UPDATE statements below name every column they set, and their values come from the
        ' lookups, not from the reader.
        SQL = SQL & ",tb1.H01001 as tb1_H01001"
        SQL = SQL & ",tb1.H01002 as tb1_H01002"
        SQL = SQL & ",tb1.H01003 as tb1_H01003"
        SQL = SQL & ",tb1.H01004 as tb1_H01004"

        ' Every amount group has four members with suffixes 01 to 04. Throughout the calculation
        ' the suffix links a result only to factors with the same suffix, so the four columns of a
        ' group are four independent parallel values.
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
        ' Here H211xx to H213xx are listed after H100xx. In the calculation and in the UPDATE they
        ' are placed among H091xx, H092xx and the other groups instead, so the order of this list
        ' does not follow the calculation.
        SQL = SQL & ",tb1.H21101 as tb1_H21101"
        SQL = SQL & ",tb1.H21102 as tb1_H21102"
        SQL = SQL & ",tb1.H21103 as tb1_H21103"
        SQL = SQL & ",tb1.H21104 as tb1_H21104"
        SQL = SQL & ",tb1.H21201 as tb1_H21201"
        SQL = SQL & ",tb1.H21202 as tb1_H21202"
        SQL = SQL & ",tb1.H21203 as tb1_H21203"
        SQL = SQL & ",tb1.H21204 as tb1_H21204"
        SQL = SQL & ",tb1.H21301 as tb1_H21301"
        SQL = SQL & ",tb1.H21302 as tb1_H21302"
        SQL = SQL & ",tb1.H21303 as tb1_H21303"
        SQL = SQL & ",tb1.H21304 as tb1_H21304"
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
        SQL = SQL & ",tb1.H211I as tb1_H211I"
        SQL = SQL & ",tb1.H212I as tb1_H212I"
        SQL = SQL & ",tb1.H213I as tb1_H213I"
        ' 省令8条 is selected from tb1, but the value written back to it is looked up in 算定省令 under a
        ' differently named key.
        SQL = SQL & ",tb1.省令8条 as tb1_省令8条"
        ' tb2's list starts with H112xx, H115xx and H118xx. They are stored in 様式24HF042N, yet
        ' they are also terms of the H093xx, H096xx and H099xx subtotals stored in 様式24HF04N.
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
        ' From H131xx on, the tb2 columns belong to the second calculation block. There the first
        ' factor matches the first block and the second factor comes from 様式24HF012N or
        ' 様式24HF013N.
        SQL = SQL & ",tb2.H13101 as tb2_H13101"
        SQL = SQL & ",tb2.H13102 as tb2_H13102"
        SQL = SQL & ",tb2.H13103 as tb2_H13103"
        SQL = SQL & ",tb2.H13104 as tb2_H13104"
        SQL = SQL & ",tb2.H13201 as tb2_H13201"
        SQL = SQL & ",tb2.H13202 as tb2_H13202"
        SQL = SQL & ",tb2.H13203 as tb2_H13203"
        SQL = SQL & ",tb2.H13204 as tb2_H13204"
        ' H152xx sits between H132xx and H133xx here, the same place it takes in the calculation,
        ' because it is one of the five terms of H133xx.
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
        ' H221xx to H223xx are listed after H140xx here, the same placement that tb1 uses for
        ' H211xx to H213xx.
        SQL = SQL & ",tb2.H22101 as tb2_H22101"
        SQL = SQL & ",tb2.H22102 as tb2_H22102"
        SQL = SQL & ",tb2.H22103 as tb2_H22103"
        SQL = SQL & ",tb2.H22104 as tb2_H22104"
        SQL = SQL & ",tb2.H22201 as tb2_H22201"
        SQL = SQL & ",tb2.H22202 as tb2_H22202"
        SQL = SQL & ",tb2.H22203 as tb2_H22203"
        SQL = SQL & ",tb2.H22204 as tb2_H22204"
        SQL = SQL & ",tb2.H22301 as tb2_H22301"
        SQL = SQL & ",tb2.H22302 as tb2_H22302"
        SQL = SQL & ",tb2.H22303 as tb2_H22303"
        SQL = SQL & ",tb2.H22304 as tb2_H22304"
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
        SQL = SQL & ",tb2.H221I as tb2_H221I"
        SQL = SQL & ",tb2.H222I as tb2_H222I"
        SQL = SQL & ",tb2.H223I as tb2_H223I"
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
        ' H192xx, H195xx and H198xx feed the 様式24HF042N subtotals H133xx, H136xx and H139xx.
        ' H172xx, H175xx and H178xx feed the 様式24HF04N subtotals.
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
        ' The last column carries no trailing comma, and the next fragment starts with " from", so
        ' the select list stays valid. A column appended after this one needs its own leading
        ' comma.
        SQL = SQL & ",tb3.H198I as tb3_H198I"

        ' 様式24HF04N is the driving table. The year, prefecture and insurer filters below all test
        ' tb1's columns.
        SQL = SQL & " from 様式24HF04N as tb1"
        ' These are inner joins, so an insurer is processed only when all three tables hold a row
        ' for the same 年度, 都道府県番号 and 保険者番号. If any one of them is missing, none of the three rows
        ' is updated. Duplicate rows on these keys in one table multiply the joined rows, and the
        ' rows of the other tables are then updated once per combination.
        SQL = SQL & " inner join 様式24HF042N as tb2 on tb1.年度 =  tb2.年度 and tb1.都道府県番号 =  tb2.都道府県番号 and tb1.保険者番号 =  tb2.保険者番号"
        ' The second join also compares against tb1's keys, not tb2's. With inner joins on equal
        ' keys the result is the same either way.
        SQL = SQL & " inner join 様式24HF043N as tb3 on tb1.年度 =  tb3.年度 and tb1.都道府県番号 =  tb3.都道府県番号 and tb1.保険者番号 =  tb3.保険者番号"

        ' gﾈﾝﾄﾞ is inserted quoted and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ unquoted. The prefecture filter applies
        ' under both gikbn1 modes.
        SQL = SQL & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "'"
        ' With gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = 13 this fragment reads "and tb1.都道府県番号 = 13". The value's string
        ' form must be a bare number the database accepts in that position.
        SQL = SQL & "  and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString
        ' gikbn1 is pasted into the SQL as a literal, so the database makes the choice for each
        ' row. 0 keeps only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. 1 keeps every insurer of the prefecture
        ' whose 保険者マスタ row has SEL = 1. Any other value matches no row, and the method then
        ' updates nothing and still returns True. Under 1, an insurer without a master row is
        ' skipped, because the subquery yields NULL and NULL = 1 is not true.
        SQL = SQL & "  and  (( " & gikbn1.ToString & " = 0 "
        ' With gikbn1 = 0 and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 45, the group reads "(( 0 = 0 and tb1.保険者番号 = 45) or
        ' ( 0= 1 and ...))". The first branch keeps insurer 45 only, and the second branch is
        ' false for every row, so SEL in 保険者マスタ plays no part.
        SQL = SQL & " and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ")"
        ' With gikbn1 = 1 the first branch becomes "1 = 0" and fails for every row, so
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ no longer narrows the result. It is still pasted into the text, though, so
        ' it must still render as a valid literal or the whole select is rejected.
        SQL = SQL & "  or  ( " & gikbn1.ToString & "= 1 "
        ' The subquery is correlated. TCD and HCD are compared with the 都道府県番号 and 保険者番号 of the
        ' tb1 row being tested, so SEL is looked up separately for each candidate insurer.
        SQL = SQL & " and   "
        ' The subquery is compared as a single value, so 保険者マスタ must hold at most one row per TCD
        ' and HCD pair. A second row makes the database reject the whole select.
        SQL = SQL & "(select SEL from 保険者マスタ where TCD =  tb1.都道府県番号 "
        ' These three parentheses close the subquery comparison, the gikbn1 = 1 branch and the
        ' group opened before the gikbn1 = 0 test. Together they keep the OR inside the AND with
        ' the year and prefecture filters. Without the outer group the second branch would match
        ' insurers of any year or prefecture.
        SQL = SQL & " and  HCD = tb1.保険者番号)  = 1)) "


        ' The select, every lookup and every UPDATE run inside this Try. A failure anywhere, even
        ' in one Refer2 call for one suffix, ends the loop at that point and goes to the Catch.
        Try
            ' The text sent here was fixed when it was built, so the gikbn1 and g values at that
            ' moment decide the rows. Changing them later during this call has no effect on this
            ' run.
            RS24Z = db.ExecuteSql2(SQL)

            ' With no matching row the loop is skipped, and the method still returns True.
            If RS24Z.HasRows = True Then
                ' Rows are read from 様式24HF03N, 様式24HF032N, 様式24HF01N, 様式24HF012N, 様式24HF013N,
                ' 様式24HF02N and 算定省令, and written only to 様式24HF04N, 様式24HF042N and 様式24HF043N. No
                ' source is also a target, so the order in which joined rows arrive does not
                ' change any computed value.
                While RS24Z.Read

                    ' 年度 is held as a Date and pasted into every lookup criterion below through
                    ' VB's Date-to-String conversion, which follows the current culture. The
                    ' lookups only match when that text is a date format the database accepts for
                    ' comparison with 年度.
                    Dim w_年度 As Date = RS24Z("tb1_年度")
                    ' The prefecture and insurer numbers are held as Decimal and pasted unquoted
                    ' into each criterion, while 年度 is put between quotes. The three keys are
                    ' therefore formatted differently in every lookup below.
                    Dim w_都道府県番号 As Decimal = RS24Z("tb1_都道府県番号")
                    ' The same two numbers also serve as TCD and HCD when 省令8条 is looked up in
                    ' 算定省令.
                    Dim w_保険者番号 As Decimal = RS24Z("tb1_保険者番号")

                    ' Each amount is one looked-up value times another, both for the same 年度,
                    ' 都道府県番号 and 保険者番号. The two-digit suffix of the result is the suffix of both
                    ' factors. Example: 様式24HF03N.H07801 = 1.5 and 様式24HF01N.H01701 = 200 give
                    ' H09101 = 300.
                    Dim w_H09101 As Decimal = Refer2("様式24HF03N", "H07801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01701", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' Each factor is a separate Refer2 call with an identical criterion string.
                    ' The 120 products computed for one joined row add up to 240 Refer2 calls,
                    ' plus five Refer calls during the UPDATE of 様式24HF04N.
                    Dim w_H09102 As Decimal = Refer2("様式24HF03N", "H07802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01702", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' Within a group only the final two digits change, and both factors must carry
                    ' the same suffix. Here H09103 reads H07803 and H01703.
                    Dim w_H09103 As Decimal = Refer2("様式24HF03N", "H07803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01703", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09104 As Decimal = Refer2("様式24HF03N", "H07804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01704", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' The H211 row pairs 様式24HF032N with 様式24HF013N. Its neighbours H091 and H092
                    ' pair 様式24HF03N with 様式24HF01N. The source tables change from line to line,
                    ' so both table names need checking when a line is edited.
                    Dim w_H21101 As Decimal = Refer2("様式24HF032N", "H11801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03701", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H211xx and H221xx share the first factor 様式24HF032N.H118xx. Only the second
                    ' factor differs: 様式24HF013N.H037xx here and 様式24HF013N.H077xx in the second
                    ' block.
                    Dim w_H21102 As Decimal = Refer2("様式24HF032N", "H11802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03702", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H21103 As Decimal = Refer2("様式24HF032N", "H11803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03703", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H21104 As Decimal = Refer2("様式24HF032N", "H11804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03704", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H092xx pairs 様式24HF03N.H088xx with 様式24HF01N.H013xx. The three subtotals
                    ' step these columns by one: H095xx uses H089xx with H014xx and H098xx uses
                    ' H090xx with H015xx. Example: H09501 = 様式24HF03N.H08901 × 様式24HF01N.H01401.
                    Dim w_H09201 As Decimal = Refer2("様式24HF03N", "H08801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01301", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09202 As Decimal = Refer2("様式24HF03N", "H08802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01302", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09203 As Decimal = Refer2("様式24HF03N", "H08803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01303", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09204 As Decimal = Refer2("様式24HF03N", "H08804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01304", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H112xx is needed here for H093xx, but it is written to 様式24HF042N, not to
                    ' 様式24HF04N.
                    Dim w_H11201 As Decimal = Refer2("様式24HF032N", "H09801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02301", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H112xx is 様式24HF032N.H098xx times 様式24HF012N.H023xx. Its counterparts step
                    ' by one column: H115xx uses H099xx with H024xx, and H118xx uses H100xx with
                    ' H025xx.
                    Dim w_H11202 As Decimal = Refer2("様式24HF032N", "H09802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02302", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H11203 As Decimal = Refer2("様式24HF032N", "H09803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02303", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H11204 As Decimal = Refer2("様式24HF032N", "H09804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02304", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H172xx also feeds H093xx, but it is stored in 様式24HF043N.
                    Dim w_H17201 As Decimal = Refer2("様式24HF032N", "H10801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09301", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H172xx is 様式24HF032N.H108xx times 様式24HF013N.H093xx. H175xx steps to H109xx
                    ' with H094xx, and H178xx to H110xx with H095xx.
                    Dim w_H17202 As Decimal = Refer2("様式24HF032N", "H10802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09302", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H17203 As Decimal = Refer2("様式24HF032N", "H10803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09303", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H17204 As Decimal = Refer2("様式24HF032N", "H10804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09304", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H09301 to H09304 each add five products, including H112xx and H172xx. Those
                    ' two are stored in 様式24HF042N and 様式24HF043N, not in 様式24HF04N. A subtotal in
                    ' this table therefore depends on components written to the other two tables.
                    ' A change to any component formula must keep this sum and the other table's
                    ' column in step. Example: 100 + 20 + 50 + 10 + 5 gives H09301 = 185.
                    Dim w_H09301 As Decimal = w_H09101 + w_H21101 + w_H09201 + w_H11201 + w_H17201
                    ' Each subtotal adds only terms that carry its own suffix. H09302 uses the 02
                    ' members of the five groups and never mixes in other suffixes.
                    Dim w_H09302 As Decimal = w_H09102 + w_H21102 + w_H09202 + w_H11202 + w_H17202
                    Dim w_H09303 As Decimal = w_H09103 + w_H21103 + w_H09203 + w_H11203 + w_H17203
                    Dim w_H09304 As Decimal = w_H09104 + w_H21104 + w_H09204 + w_H11204 + w_H17204
                    ' H094xx opens the second subtotal. Its factors sit one column after H091xx's:
                    ' H079xx instead of H078xx, and H018xx instead of H017xx.
                    Dim w_H09401 As Decimal = Refer2("様式24HF03N", "H07901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09402 As Decimal = Refer2("様式24HF03N", "H07902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09403 As Decimal = Refer2("様式24HF03N", "H07903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09404 As Decimal = Refer2("様式24HF03N", "H07904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H212xx steps from H211xx's factors to 様式24HF032N.H119xx and
                    ' 様式24HF013N.H038xx.
                    Dim w_H21201 As Decimal = Refer2("様式24HF032N", "H11901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H21202 As Decimal = Refer2("様式24HF032N", "H11902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H21203 As Decimal = Refer2("様式24HF032N", "H11903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H21204 As Decimal = Refer2("様式24HF032N", "H11904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H095xx takes the same place in the second subtotal that H092xx takes in the
                    ' first, with 様式24HF03N.H089xx and 様式24HF01N.H014xx.
                    Dim w_H09501 As Decimal = Refer2("様式24HF03N", "H08901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01401", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09502 As Decimal = Refer2("様式24HF03N", "H08902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01402", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09503 As Decimal = Refer2("様式24HF03N", "H08903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01403", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09504 As Decimal = Refer2("様式24HF03N", "H08904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01404", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H115xx is the 様式24HF042N component of H096xx. It uses 様式24HF032N.H099xx and
                    ' 様式24HF012N.H024xx.
                    Dim w_H11501 As Decimal = Refer2("様式24HF032N", "H09901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02401", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H11502 As Decimal = Refer2("様式24HF032N", "H09902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02402", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H11503 As Decimal = Refer2("様式24HF032N", "H09903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02403", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H11504 As Decimal = Refer2("様式24HF032N", "H09904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02404", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H175xx is the 様式24HF043N component of H096xx. It uses 様式24HF032N.H109xx and
                    ' 様式24HF013N.H094xx.
                    Dim w_H17501 As Decimal = Refer2("様式24HF032N", "H10901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09401", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H17502 As Decimal = Refer2("様式24HF032N", "H10902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09402", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H17503 As Decimal = Refer2("様式24HF032N", "H10903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09403", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H17504 As Decimal = Refer2("様式24HF032N", "H10904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09404", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H096xx follows the same five-term pattern for the next set of factors. Its
                    ' H115xx and H175xx terms belong to 様式24HF042N and 様式24HF043N.
                    Dim w_H09601 As Decimal = w_H09401 + w_H21201 + w_H09501 + w_H11501 + w_H17501
                    ' H096xx uses the same five-term order as H093xx: base product, 211-style
                    ' term, 092-style term, 様式24HF042N term, 様式24HF043N term.
                    Dim w_H09602 As Decimal = w_H09402 + w_H21202 + w_H09502 + w_H11502 + w_H17502
                    Dim w_H09603 As Decimal = w_H09403 + w_H21203 + w_H09503 + w_H11503 + w_H17503
                    Dim w_H09604 As Decimal = w_H09404 + w_H21204 + w_H09504 + w_H11504 + w_H17504
                    ' H097xx opens the third subtotal with 様式24HF03N.H080xx and 様式24HF01N.H019xx,
                    ' again one column past the second subtotal.
                    Dim w_H09701 As Decimal = Refer2("様式24HF03N", "H08001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09702 As Decimal = Refer2("様式24HF03N", "H08002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09703 As Decimal = Refer2("様式24HF03N", "H08003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09704 As Decimal = Refer2("様式24HF03N", "H08004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H213xx uses 様式24HF032N.H120xx and 様式24HF013N.H039xx, completing the H118xx,
                    ' H119xx, H120xx run of first factors.
                    Dim w_H21301 As Decimal = Refer2("様式24HF032N", "H12001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H21302 As Decimal = Refer2("様式24HF032N", "H12002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H21303 As Decimal = Refer2("様式24HF032N", "H12003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H21304 As Decimal = Refer2("様式24HF032N", "H12004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H03904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H098xx uses 様式24HF03N.H090xx and 様式24HF01N.H015xx.
                    Dim w_H09801 As Decimal = Refer2("様式24HF03N", "H09001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01501", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09802 As Decimal = Refer2("様式24HF03N", "H09002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01502", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09803 As Decimal = Refer2("様式24HF03N", "H09003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01503", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H09804 As Decimal = Refer2("様式24HF03N", "H09004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF01N", "H01504", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H118xx uses 様式24HF032N.H100xx and 様式24HF012N.H025xx. It is written to
                    ' 様式24HF042N and counted in H099xx.
                    Dim w_H11801 As Decimal = Refer2("様式24HF032N", "H10001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02501", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H11802 As Decimal = Refer2("様式24HF032N", "H10002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02502", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H11803 As Decimal = Refer2("様式24HF032N", "H10003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02503", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H11804 As Decimal = Refer2("様式24HF032N", "H10004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H02504", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H178xx uses 様式24HF032N.H110xx and 様式24HF013N.H095xx. It is written to
                    ' 様式24HF043N and counted in H099xx.
                    Dim w_H17801 As Decimal = Refer2("様式24HF032N", "H11001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09501", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H17802 As Decimal = Refer2("様式24HF032N", "H11002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09502", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H17803 As Decimal = Refer2("様式24HF032N", "H11003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09503", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H17804 As Decimal = Refer2("様式24HF032N", "H11004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H09504", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H099xx follows the same five-term pattern. Its H118xx and H178xx terms
                    ' belong to 様式24HF042N and 様式24HF043N.
                    Dim w_H09901 As Decimal = w_H09701 + w_H21301 + w_H09801 + w_H11801 + w_H17801
                    ' H09902 gathers the 02 members of H097xx, H213xx, H098xx, H118xx and H178xx,
                    ' all computed in this pass.
                    Dim w_H09902 As Decimal = w_H09702 + w_H21302 + w_H09802 + w_H11802 + w_H17802
                    Dim w_H09903 As Decimal = w_H09703 + w_H21303 + w_H09803 + w_H11803 + w_H17803
                    Dim w_H09904 As Decimal = w_H09704 + w_H21304 + w_H09804 + w_H11804 + w_H17804
                    ' H100xx adds the three subtotals for each suffix. Example: H09301 = 185,
                    ' H09601 = 40 and H09901 = 15 give H10001 = 240.
                    Dim w_H10001 As Decimal = w_H09301 + w_H09601 + w_H09901
                    ' All three subtotals come from values computed for this row in this pass, so
                    ' H100xx never mixes new amounts with stored ones.
                    Dim w_H10002 As Decimal = w_H09302 + w_H09602 + w_H09902
                    Dim w_H10003 As Decimal = w_H09303 + w_H09603 + w_H09903
                    Dim w_H10004 As Decimal = w_H09304 + w_H09604 + w_H09904

                    ' This block mirrors the one above line by line, with only the second factor
                    ' changed. H13101 uses 様式24HF03N.H07801 like H09101, but multiplies it by
                    ' 様式24HF012N.H05701 instead of 様式24HF01N.H01701. The 032N rows likewise keep
                    ' their first factor and swap 様式24HF013N.H037xx for H077xx, 様式24HF012N.H023xx
                    ' for H063xx, and 様式24HF013N.H093xx for H113xx.
                    Dim w_H13101 As Decimal = Refer2("様式24HF03N", "H07801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05701", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13102 As Decimal = Refer2("様式24HF03N", "H07802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05702", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13103 As Decimal = Refer2("様式24HF03N", "H07803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05703", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13104 As Decimal = Refer2("様式24HF03N", "H07804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05704", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H22101 As Decimal = Refer2("様式24HF032N", "H11801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07701", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H22102 As Decimal = Refer2("様式24HF032N", "H11802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07702", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H22103 As Decimal = Refer2("様式24HF032N", "H11803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07703", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H22104 As Decimal = Refer2("様式24HF032N", "H11804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07704", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H132xx keeps H092xx's first factor 様式24HF03N.H088xx and swaps
                    ' 様式24HF01N.H013xx for 様式24HF012N.H053xx. Since H092xx also reads H088xx, that
                    ' column is fetched twice for each suffix.
                    Dim w_H13201 As Decimal = Refer2("様式24HF03N", "H08801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05301", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13202 As Decimal = Refer2("様式24HF03N", "H08802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05302", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13203 As Decimal = Refer2("様式24HF03N", "H08803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05303", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13204 As Decimal = Refer2("様式24HF03N", "H08804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05304", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H152xx reuses H112xx's first factor 様式24HF032N.H098xx and multiplies it by
                    ' 様式24HF012N.H063xx. Example: 4 × 2.5 gives H15201 = 10.
                    Dim w_H15201 As Decimal = Refer2("様式24HF032N", "H09801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06301", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H15202 As Decimal = Refer2("様式24HF032N", "H09802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06302", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H15203 As Decimal = Refer2("様式24HF032N", "H09803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06303", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H15204 As Decimal = Refer2("様式24HF032N", "H09804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06304", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H192xx reuses H172xx's first factor 様式24HF032N.H108xx, with
                    ' 様式24HF013N.H113xx as the second factor. It is stored in 様式24HF043N.
                    Dim w_H19201 As Decimal = Refer2("様式24HF032N", "H10801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11301", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H19202 As Decimal = Refer2("様式24HF032N", "H10802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11302", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H19203 As Decimal = Refer2("様式24HF032N", "H10803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11303", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H19204 As Decimal = Refer2("様式24HF032N", "H10804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11304", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H13301 to H13304 follow the same five-term rule for 様式24HF042N. The H192xx
                    ' term is stored in 様式24HF043N, so this table's subtotal again depends on a
                    ' column written elsewhere.
                    Dim w_H13301 As Decimal = w_H13101 + w_H22101 + w_H13201 + w_H15201 + w_H19201
                    Dim w_H13302 As Decimal = w_H13102 + w_H22102 + w_H13202 + w_H15202 + w_H19202
                    Dim w_H13303 As Decimal = w_H13103 + w_H22103 + w_H13203 + w_H15203 + w_H19203
                    Dim w_H13304 As Decimal = w_H13104 + w_H22104 + w_H13204 + w_H15204 + w_H19204
                    ' H134xx pairs 様式24HF03N.H079xx with 様式24HF012N.H058xx, the second-block
                    ' counterpart of H094xx.
                    Dim w_H13401 As Decimal = Refer2("様式24HF03N", "H07901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13402 As Decimal = Refer2("様式24HF03N", "H07902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13403 As Decimal = Refer2("様式24HF03N", "H07903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13404 As Decimal = Refer2("様式24HF03N", "H07904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' Here H078xx is read from 様式24HF013N, not from 様式24HF03N, where H09101 reads
                    ' a column of the same name. Only the table argument tells these two lookups
                    ' apart.
                    Dim w_H22201 As Decimal = Refer2("様式24HF032N", "H11901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07801", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H22202 As Decimal = Refer2("様式24HF032N", "H11902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07802", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H22203 As Decimal = Refer2("様式24HF032N", "H11903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07803", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H22204 As Decimal = Refer2("様式24HF032N", "H11904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07804", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H135xx pairs 様式24HF03N.H089xx with 様式24HF012N.H054xx, the second-block
                    ' counterpart of H095xx.
                    Dim w_H13501 As Decimal = Refer2("様式24HF03N", "H08901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05401", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13502 As Decimal = Refer2("様式24HF03N", "H08902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05402", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13503 As Decimal = Refer2("様式24HF03N", "H08903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05403", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13504 As Decimal = Refer2("様式24HF03N", "H08904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05404", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H155xx pairs 様式24HF032N.H099xx with 様式24HF012N.H064xx, the counterpart of
                    ' H115xx.
                    Dim w_H15501 As Decimal = Refer2("様式24HF032N", "H09901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06401", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H15502 As Decimal = Refer2("様式24HF032N", "H09902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06402", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H15503 As Decimal = Refer2("様式24HF032N", "H09903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06403", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H15504 As Decimal = Refer2("様式24HF032N", "H09904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06404", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H195xx pairs 様式24HF032N.H109xx with 様式24HF013N.H114xx, the counterpart of
                    ' H175xx.
                    Dim w_H19501 As Decimal = Refer2("様式24HF032N", "H10901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11401", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H19502 As Decimal = Refer2("様式24HF032N", "H10902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11402", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H19503 As Decimal = Refer2("様式24HF032N", "H10903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11403", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H19504 As Decimal = Refer2("様式24HF032N", "H10904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11404", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H136xx includes H195xx, which is stored in 様式24HF043N.
                    Dim w_H13601 As Decimal = w_H13401 + w_H22201 + w_H13501 + w_H15501 + w_H19501
                    ' H136xx uses the same five-term order as H133xx, with the second-subtotal
                    ' factors.
                    Dim w_H13602 As Decimal = w_H13402 + w_H22202 + w_H13502 + w_H15502 + w_H19502
                    Dim w_H13603 As Decimal = w_H13403 + w_H22203 + w_H13503 + w_H15503 + w_H19503
                    Dim w_H13604 As Decimal = w_H13404 + w_H22204 + w_H13504 + w_H15504 + w_H19504
                    ' H137xx pairs 様式24HF03N.H080xx with 様式24HF012N.H059xx, the counterpart of
                    ' H097xx.
                    Dim w_H13701 As Decimal = Refer2("様式24HF03N", "H08001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13702 As Decimal = Refer2("様式24HF03N", "H08002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13703 As Decimal = Refer2("様式24HF03N", "H08003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13704 As Decimal = Refer2("様式24HF03N", "H08004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H223xx pairs 様式24HF032N.H120xx with 様式24HF013N.H079xx, the counterpart of
                    ' H213xx.
                    Dim w_H22301 As Decimal = Refer2("様式24HF032N", "H12001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07901", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H22302 As Decimal = Refer2("様式24HF032N", "H12002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07902", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H22303 As Decimal = Refer2("様式24HF032N", "H12003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07903", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H22304 As Decimal = Refer2("様式24HF032N", "H12004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H07904", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H138xx pairs 様式24HF03N.H090xx with 様式24HF012N.H055xx, the counterpart of
                    ' H098xx.
                    Dim w_H13801 As Decimal = Refer2("様式24HF03N", "H09001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05501", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13802 As Decimal = Refer2("様式24HF03N", "H09002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05502", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13803 As Decimal = Refer2("様式24HF03N", "H09003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05503", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H13804 As Decimal = Refer2("様式24HF03N", "H09004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H05504", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H158xx pairs 様式24HF032N.H100xx with 様式24HF012N.H065xx, the counterpart of
                    ' H118xx.
                    Dim w_H15801 As Decimal = Refer2("様式24HF032N", "H10001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06501", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H15802 As Decimal = Refer2("様式24HF032N", "H10002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06502", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H15803 As Decimal = Refer2("様式24HF032N", "H10003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06503", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H15804 As Decimal = Refer2("様式24HF032N", "H10004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF012N", "H06504", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H198xx pairs 様式24HF032N.H110xx with 様式24HF013N.H115xx, the counterpart of
                    ' H178xx.
                    Dim w_H19801 As Decimal = Refer2("様式24HF032N", "H11001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11501", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H19802 As Decimal = Refer2("様式24HF032N", "H11002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11502", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H19803 As Decimal = Refer2("様式24HF032N", "H11003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11503", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    Dim w_H19804 As Decimal = Refer2("様式24HF032N", "H11004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") * Refer2("様式24HF013N", "H11504", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "")
                    ' H139xx includes H198xx, which is stored in 様式24HF043N.
                    Dim w_H13901 As Decimal = w_H13701 + w_H22301 + w_H13801 + w_H15801 + w_H19801
                    ' H13902 gathers the 02 members of H137xx, H223xx, H138xx, H158xx and H198xx.
                    Dim w_H13902 As Decimal = w_H13702 + w_H22302 + w_H13802 + w_H15802 + w_H19802
                    Dim w_H13903 As Decimal = w_H13703 + w_H22303 + w_H13803 + w_H15803 + w_H19803
                    Dim w_H13904 As Decimal = w_H13704 + w_H22304 + w_H13804 + w_H15804 + w_H19804
                    ' H140xx adds the three 様式24HF042N subtotals. Each of them includes a term
                    ' stored in 様式24HF043N.
                    Dim w_H14001 As Decimal = w_H13301 + w_H13601 + w_H13901
                    ' Example: H13302 = 300, H13602 = 50 and H13902 = 25 give H14002 = 375.
                    Dim w_H14002 As Decimal = w_H13302 + w_H13602 + w_H13902
                    Dim w_H14003 As Decimal = w_H13303 + w_H13603 + w_H13903
                    Dim w_H14004 As Decimal = w_H13304 + w_H13604 + w_H13904

                    ' The whole UPDATE for 様式24HF04N is built in memory before anything is sent,
                    ' so a lookup failure while building it leaves this table unchanged for the
                    ' row.
                    x = "UPDATE 様式24HF04N SET "
                    ' H01001 to H01004 are not computed. They are copied from 様式24HF02N for the
                    ' same keys and written quoted, as text.
                    x = x & " H01001 =  '" & Refer("様式24HF02N", "H01001", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") & "'"
                    ' Refer is used here rather than Refer2, and its result goes between quotes
                    ' with no arithmetic, unlike the Decimal amounts that follow.
                    x = x & ",H01002 =  '" & Refer("様式24HF02N", "H01002", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") & "'"
                    x = x & ",H01003 =  '" & Refer("様式24HF02N", "H01003", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") & "'"
                    x = x & ",H01004 =  '" & Refer("様式24HF02N", "H01004", "年度 = '" & w_年度 & "' And 都道府県番号 = " & w_都道府県番号 & " And 保険者番号 = " & w_保険者番号, "") & "'"
                    ' The amounts are written as bare SQL literals through the default
                    ' Decimal-to-String conversion, which follows the current culture. The
                    ' statement relies on a period as the decimal separator.
                    x = x & ",H09101 =  " & w_H09101
                    ' Every SET value is a literal computed in VB, not an expression over other
                    ' columns, so the order of assignments here does not change the result.
                    x = x & ",H09102 =  " & w_H09102
                    x = x & ",H09103 =  " & w_H09103
                    x = x & ",H09104 =  " & w_H09104
                    ' H211xx is written between H091xx and H092xx, the same order as in the
                    ' calculation and in the H093xx sum.
                    x = x & ",H21101 =  " & w_H21101
                    x = x & ",H21102 =  " & w_H21102
                    x = x & ",H21103 =  " & w_H21103
                    x = x & ",H21104 =  " & w_H21104
                    x = x & ",H09201 =  " & w_H09201
                    x = x & ",H09202 =  " & w_H09202
                    x = x & ",H09203 =  " & w_H09203
                    x = x & ",H09204 =  " & w_H09204
                    ' H093xx is written here, while two of its terms, H112xx and H172xx, are
                    ' written by the next two statements for this row.
                    x = x & ",H09301 =  " & w_H09301
                    x = x & ",H09302 =  " & w_H09302
                    x = x & ",H09303 =  " & w_H09303
                    x = x & ",H09304 =  " & w_H09304
                    x = x & ",H09401 =  " & w_H09401
                    x = x & ",H09402 =  " & w_H09402
                    x = x & ",H09403 =  " & w_H09403
                    x = x & ",H09404 =  " & w_H09404
                    x = x & ",H21201 =  " & w_H21201
                    x = x & ",H21202 =  " & w_H21202
                    x = x & ",H21203 =  " & w_H21203
                    x = x & ",H21204 =  " & w_H21204
                    x = x & ",H09501 =  " & w_H09501
                    x = x & ",H09502 =  " & w_H09502
                    x = x & ",H09503 =  " & w_H09503
                    x = x & ",H09504 =  " & w_H09504
                    x = x & ",H09601 =  " & w_H09601
                    x = x & ",H09602 =  " & w_H09602
                    x = x & ",H09603 =  " & w_H09603
                    x = x & ",H09604 =  " & w_H09604
                    x = x & ",H09701 =  " & w_H09701
                    x = x & ",H09702 =  " & w_H09702
                    x = x & ",H09703 =  " & w_H09703
                    x = x & ",H09704 =  " & w_H09704
                    x = x & ",H21301 =  " & w_H21301
                    x = x & ",H21302 =  " & w_H21302
                    x = x & ",H21303 =  " & w_H21303
                    x = x & ",H21304 =  " & w_H21304
                    x = x & ",H09801 =  " & w_H09801
                    x = x & ",H09802 =  " & w_H09802
                    x = x & ",H09803 =  " & w_H09803
                    x = x & ",H09804 =  " & w_H09804
                    x = x & ",H09901 =  " & w_H09901
                    x = x & ",H09902 =  " & w_H09902
                    x = x & ",H09903 =  " & w_H09903
                    x = x & ",H09904 =  " & w_H09904
                    ' H100xx is written together with the three subtotals it adds, all in one
                    ' statement, so within 様式24HF04N they match once it has run.
                    x = x & ",H10001 =  " & w_H10001
                    x = x & ",H10002 =  " & w_H10002
                    x = x & ",H10003 =  " & w_H10003
                    x = x & ",H10004 =  " & w_H10004
                    x = x & ",H091I =  " & (w_H09101 + w_H09102 + w_H09103 + w_H09104)
                    x = x & ",H211I =  " & (w_H21101 + w_H21102 + w_H21103 + w_H21104)
                    x = x & ",H092I =  " & (w_H09201 + w_H09202 + w_H09203 + w_H09204)
                    ' H093I adds the four H093xx subtotals, so it also equals H091I + H211I +
                    ' H092I + H112I + H172I. The last two of those totals are stored in the other
                    ' two tables.
                    x = x & ",H093I =  " & (w_H09301 + w_H09302 + w_H09303 + w_H09304)
                    x = x & ",H094I =  " & (w_H09401 + w_H09402 + w_H09403 + w_H09404)
                    x = x & ",H212I =  " & (w_H21201 + w_H21202 + w_H21203 + w_H21204)
                    x = x & ",H095I =  " & (w_H09501 + w_H09502 + w_H09503 + w_H09504)
                    x = x & ",H096I =  " & (w_H09601 + w_H09602 + w_H09603 + w_H09604)
                    x = x & ",H097I =  " & (w_H09701 + w_H09702 + w_H09703 + w_H09704)
                    x = x & ",H213I =  " & (w_H21301 + w_H21302 + w_H21303 + w_H21304)
                    x = x & ",H098I =  " & (w_H09801 + w_H09802 + w_H09803 + w_H09804)
                    x = x & ",H099I =  " & (w_H09901 + w_H09902 + w_H09903 + w_H09904)
                    ' Because H100xx = H093xx + H096xx + H099xx for each suffix, H100I equals
                    ' H093I + H096I + H099I.
                    x = x & ",H100I =  " & (w_H10001 + w_H10002 + w_H10003 + w_H10004)
                    ' 省令8条 comes from 算定省令.基盤, whose key columns are NENDO, TCD and HCD rather
                    ' than 年度, 都道府県番号 and 保険者番号. Like H01001 to H01004, it is written quoted.
                    x = x & ",省令8条 =  '" & Refer("算定省令", "基盤", "NENDO = '" & w_年度 & "' And TCD = " & w_都道府県番号 & " And HCD = " & w_保険者番号, "") & "'"
                    ' Each row is addressed by the PKSEQ read in the join, not by the key columns.
                    ' Only the row that took part in the join is changed.
                    x = x + (" where PKSEQ = " & RS24Z("tb1_PKSEQ") & ";")

                    ' The three UPDATE statements for a row are sent one after another. This
                    ' method starts no transaction around them.
                    db.ExecuteSql(x)

                    ' 様式24HF042N gets the components H112xx, H115xx and H118xx, which are also
                    ' terms of 様式24HF04N's subtotals, plus the full second calculation block.
                    x = "UPDATE 様式24HF042N SET "
                    ' These are the same Decimal values just added into H093xx for 様式24HF04N, so
                    ' once both statements have run the two tables agree.
                    x = x & " H11201 =  " & w_H11201
                    x = x & ",H11202 =  " & w_H11202
                    x = x & ",H11203 =  " & w_H11203
                    x = x & ",H11204 =  " & w_H11204
                    x = x & ",H11501 =  " & w_H11501
                    x = x & ",H11502 =  " & w_H11502
                    x = x & ",H11503 =  " & w_H11503
                    x = x & ",H11504 =  " & w_H11504
                    x = x & ",H11801 =  " & w_H11801
                    x = x & ",H11802 =  " & w_H11802
                    x = x & ",H11803 =  " & w_H11803
                    x = x & ",H11804 =  " & w_H11804
                    ' H131xx to H140xx are written in calculation order, with H221xx, H222xx and
                    ' H223xx placed inside their subtotal groups.
                    x = x & ",H13101 =  " & w_H13101
                    x = x & ",H13102 =  " & w_H13102
                    x = x & ",H13103 =  " & w_H13103
                    x = x & ",H13104 =  " & w_H13104
                    x = x & ",H22101 =  " & w_H22101
                    x = x & ",H22102 =  " & w_H22102
                    x = x & ",H22103 =  " & w_H22103
                    x = x & ",H22104 =  " & w_H22104
                    x = x & ",H13201 =  " & w_H13201
                    x = x & ",H13202 =  " & w_H13202
                    x = x & ",H13203 =  " & w_H13203
                    x = x & ",H13204 =  " & w_H13204
                    x = x & ",H15201 =  " & w_H15201
                    x = x & ",H15202 =  " & w_H15202
                    x = x & ",H15203 =  " & w_H15203
                    x = x & ",H15204 =  " & w_H15204
                    ' H133xx is stored here, but its H192xx term is written only by the 様式24HF043N
                    ' statement that follows.
                    x = x & ",H13301 =  " & w_H13301
                    x = x & ",H13302 =  " & w_H13302
                    x = x & ",H13303 =  " & w_H13303
                    x = x & ",H13304 =  " & w_H13304
                    x = x & ",H13401 =  " & w_H13401
                    x = x & ",H13402 =  " & w_H13402
                    x = x & ",H13403 =  " & w_H13403
                    x = x & ",H13404 =  " & w_H13404
                    x = x & ",H22201 =  " & w_H22201
                    x = x & ",H22202 =  " & w_H22202
                    x = x & ",H22203 =  " & w_H22203
                    x = x & ",H22204 =  " & w_H22204
                    x = x & ",H13501 =  " & w_H13501
                    x = x & ",H13502 =  " & w_H13502
                    x = x & ",H13503 =  " & w_H13503
                    x = x & ",H13504 =  " & w_H13504
                    x = x & ",H15501 =  " & w_H15501
                    x = x & ",H15502 =  " & w_H15502
                    x = x & ",H15503 =  " & w_H15503
                    x = x & ",H15504 =  " & w_H15504
                    x = x & ",H13601 =  " & w_H13601
                    x = x & ",H13602 =  " & w_H13602
                    x = x & ",H13603 =  " & w_H13603
                    x = x & ",H13604 =  " & w_H13604
                    x = x & ",H13701 =  " & w_H13701
                    x = x & ",H13702 =  " & w_H13702
                    x = x & ",H13703 =  " & w_H13703
                    x = x & ",H13704 =  " & w_H13704
                    x = x & ",H22301 =  " & w_H22301
                    x = x & ",H22302 =  " & w_H22302
                    x = x & ",H22303 =  " & w_H22303
                    x = x & ",H22304 =  " & w_H22304
                    x = x & ",H13801 =  " & w_H13801
                    x = x & ",H13802 =  " & w_H13802
                    x = x & ",H13803 =  " & w_H13803
                    x = x & ",H13804 =  " & w_H13804
                    x = x & ",H15801 =  " & w_H15801
                    x = x & ",H15802 =  " & w_H15802
                    x = x & ",H15803 =  " & w_H15803
                    x = x & ",H15804 =  " & w_H15804
                    x = x & ",H13901 =  " & w_H13901
                    x = x & ",H13902 =  " & w_H13902
                    x = x & ",H13903 =  " & w_H13903
                    x = x & ",H13904 =  " & w_H13904
                    ' H140xx is written in the same statement as the three subtotals it adds.
                    x = x & ",H14001 =  " & w_H14001
                    x = x & ",H14002 =  " & w_H14002
                    x = x & ",H14003 =  " & w_H14003
                    x = x & ",H14004 =  " & w_H14004
                    ' The I-column rule applies here too. H140I equals H133I + H136I + H139I.
                    x = x & ",H112I =  " & (w_H11201 + w_H11202 + w_H11203 + w_H11204)
                    x = x & ",H115I =  " & (w_H11501 + w_H11502 + w_H11503 + w_H11504)
                    x = x & ",H118I =  " & (w_H11801 + w_H11802 + w_H11803 + w_H11804)
                    ' As in 様式24HF04N, each total here adds its group's four computed values.
                    ' Example: H13101 to H13104 = 5, 6, 7 and 8 give H131I = 26.
                    x = x & ",H131I =  " & (w_H13101 + w_H13102 + w_H13103 + w_H13104)
                    x = x & ",H221I =  " & (w_H22101 + w_H22102 + w_H22103 + w_H22104)
                    x = x & ",H132I =  " & (w_H13201 + w_H13202 + w_H13203 + w_H13204)
                    x = x & ",H152I =  " & (w_H15201 + w_H15202 + w_H15203 + w_H15204)
                    x = x & ",H133I =  " & (w_H13301 + w_H13302 + w_H13303 + w_H13304)
                    x = x & ",H134I =  " & (w_H13401 + w_H13402 + w_H13403 + w_H13404)
                    x = x & ",H222I =  " & (w_H22201 + w_H22202 + w_H22203 + w_H22204)
                    x = x & ",H135I =  " & (w_H13501 + w_H13502 + w_H13503 + w_H13504)
                    x = x & ",H155I =  " & (w_H15501 + w_H15502 + w_H15503 + w_H15504)
                    x = x & ",H136I =  " & (w_H13601 + w_H13602 + w_H13603 + w_H13604)
                    x = x & ",H137I =  " & (w_H13701 + w_H13702 + w_H13703 + w_H13704)
                    x = x & ",H223I =  " & (w_H22301 + w_H22302 + w_H22303 + w_H22304)
                    x = x & ",H138I =  " & (w_H13801 + w_H13802 + w_H13803 + w_H13804)
                    x = x & ",H158I =  " & (w_H15801 + w_H15802 + w_H15803 + w_H15804)
                    x = x & ",H139I =  " & (w_H13901 + w_H13902 + w_H13903 + w_H13904)
                    x = x & ",H140I =  " & (w_H14001 + w_H14002 + w_H14003 + w_H14004)
                    ' tb2's PKSEQ picks the 様式24HF042N row that joined with this tb1 row, so a
                    ' duplicate key row in 様式24HF042N that did not take part in this joined row
                    ' stays untouched.
                    x = x + (" where PKSEQ = " & RS24Z("tb2_PKSEQ") & ";")

                    ' This statement is sent only after the 様式24HF04N statement for the same row
                    ' has returned.
                    db.ExecuteSql(x)

                    x = "UPDATE 様式24HF043N SET "
                    x = x & " H17201 =  " & w_H17201
                    x = x & ",H17202 =  " & w_H17202
                    x = x & ",H17203 =  " & w_H17203
                    x = x & ",H17204 =  " & w_H17204
                    x = x & ",H17501 =  " & w_H17501
                    x = x & ",H17502 =  " & w_H17502
                    x = x & ",H17503 =  " & w_H17503
                    x = x & ",H17504 =  " & w_H17504
                    x = x & ",H17801 =  " & w_H17801
                    x = x & ",H17802 =  " & w_H17802
                    x = x & ",H17803 =  " & w_H17803
                    x = x & ",H17804 =  " & w_H17804
                    ' H192xx, H195xx and H198xx were already used in H133xx, H136xx and H139xx,
                    ' which the previous statement wrote to 様式24HF042N.
                    x = x & ",H19201 =  " & w_H19201
                    x = x & ",H19202 =  " & w_H19202
                    x = x & ",H19203 =  " & w_H19203
                    x = x & ",H19204 =  " & w_H19204
                    x = x & ",H19501 =  " & w_H19501
                    x = x & ",H19502 =  " & w_H19502
                    x = x & ",H19503 =  " & w_H19503
                    x = x & ",H19504 =  " & w_H19504
                    x = x & ",H19801 =  " & w_H19801
                    x = x & ",H19802 =  " & w_H19802
                    x = x & ",H19803 =  " & w_H19803
                    x = x & ",H19804 =  " & w_H19804
                    x = x & ",H172I =  " & (w_H17201 + w_H17202 + w_H17203 + w_H17204)
                    x = x & ",H175I =  " & (w_H17501 + w_H17502 + w_H17503 + w_H17504)
                    x = x & ",H178I =  " & (w_H17801 + w_H17802 + w_H17803 + w_H17804)
                    x = x & ",H192I =  " & (w_H19201 + w_H19202 + w_H19203 + w_H19204)
                    x = x & ",H195I =  " & (w_H19501 + w_H19502 + w_H19503 + w_H19504)
                    x = x & ",H198I =  " & (w_H19801 + w_H19802 + w_H19803 + w_H19804)
                    ' tb3's PKSEQ addresses the 様式24HF043N row of this joined row, in the same way
                    ' as the two earlier WHERE clauses.
                    x = x + (" where PKSEQ = " & RS24Z("tb3_PKSEQ") & ";")

                    ' This is the last statement for the row. The next Read then moves to the
                    ' following joined row, or ends the loop.
                    db.ExecuteSql(x)

                End While
            End If

            ' This is reached only after every joined row was updated. There is no path that
            ' returns False: the method returns True, even when no row matched, or it throws.
            RCD_as_Boolean = True

        Catch ex As Exception
            ' The message gets the method name as a prefix, and the original exception is kept as
            ' InnerException. Statements already run for earlier rows are not undone here. Neither
            ' are earlier statements for the current row.
            Throw New Exception("基024F4続更 " & ex.Message, ex)
        Finally
            ' The reader is disposed on success and on failure. The updates above run while it is
            ' still open.
            If RS24Z IsNot Nothing Then RS24Z.Dispose()

        End Try

        ' Reached only on the normal path, after Finally has disposed the reader, so the value
        ' returned here is always True.
        Return RCD_as_Boolean

    End Function


End Class
