Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Partial Public Class ClsKousin

    ''' <summary>
    ''' Recomputes products, subtotals and grand totals for the selected year, prefecture and
    ''' insurer rows. It writes them into the joined rows of 様式22HF4, 様式22HF42 and 様式22HF43. It
    ''' returns True after all matched rows are processed, including when none match. Any failure is
    ''' rethrown, so False is never actually returned to a caller.
    ''' </summary>
    Public Function 基022F4更(ByVal gikbn1 As Integer) As Boolean

        ' Declared before the Try so that the Finally block can still reach it after an exception
        ' in any later step.
        Dim dr1 As OdbcDataReader = Nothing
        基022F4更 = False

        ' The three PKSEQ values are selected so that each UPDATE below targets exactly the row of
        ' its own table that was joined for this insurer.
        Dim sql As String = "select "
        ' Each selected column gets a tb1_, tb2_ or tb3_ prefix because all three tables share
        ' column names such as PKSEQ and 年度. The loop reads values back through these alias
        ' strings, so an alias renamed here must also be renamed wherever dr1 is indexed. Every
        ' following line begins with a comma, which keeps the list free of a trailing comma when a
        ' column is added or removed.
        sql += " " & "tb1.PKSEQ as tb1_PKSEQ"
        sql += "," & "tb2.PKSEQ as tb2_PKSEQ"
        sql += "," & "tb3.PKSEQ as tb3_PKSEQ"
        ' The three key columns are taken from tb1 only. The join conditions force the same values
        ' in tb2 and tb3, so this one copy is enough to build every lookup filter inside the loop.
        sql += "," & "tb1.年度 as tb1_年度"
        sql += "," & "tb1.都道府県番号 as tb1_都道府県番号"
        sql += "," & "tb1.保険者番号 as tb1_保険者番号"
        ' From here to tb1_省令8条, the 様式22HF4 columns listed are the same set the first UPDATE in
        ' the loop assigns: H010xx, the H091xx to H100xx groups, their ...I totals and 省令8条.
        sql += "," & "tb1.H01001 as tb1_H01001"
        sql += "," & "tb1.H01002 as tb1_H01002"
        sql += "," & "tb1.H01003 as tb1_H01003"
        sql += "," & "tb1.H01004 as tb1_H01004"
        sql += "," & "tb1.H09101 as tb1_H09101"
        sql += "," & "tb1.H09102 as tb1_H09102"
        sql += "," & "tb1.H09103 as tb1_H09103"
        sql += "," & "tb1.H09104 as tb1_H09104"
        sql += "," & "tb1.H09201 as tb1_H09201"
        sql += "," & "tb1.H09202 as tb1_H09202"
        sql += "," & "tb1.H09203 as tb1_H09203"
        sql += "," & "tb1.H09204 as tb1_H09204"
        sql += "," & "tb1.H09301 as tb1_H09301"
        sql += "," & "tb1.H09302 as tb1_H09302"
        sql += "," & "tb1.H09303 as tb1_H09303"
        sql += "," & "tb1.H09304 as tb1_H09304"
        sql += "," & "tb1.H09401 as tb1_H09401"
        sql += "," & "tb1.H09402 as tb1_H09402"
        sql += "," & "tb1.H09403 as tb1_H09403"
        sql += "," & "tb1.H09404 as tb1_H09404"
        sql += "," & "tb1.H09501 as tb1_H09501"
        sql += "," & "tb1.H09502 as tb1_H09502"
        sql += "," & "tb1.H09503 as tb1_H09503"
        sql += "," & "tb1.H09504 as tb1_H09504"
        sql += "," & "tb1.H09601 as tb1_H09601"
        sql += "," & "tb1.H09602 as tb1_H09602"
        sql += "," & "tb1.H09603 as tb1_H09603"
        sql += "," & "tb1.H09604 as tb1_H09604"
        sql += "," & "tb1.H09701 as tb1_H09701"
        sql += "," & "tb1.H09702 as tb1_H09702"
        sql += "," & "tb1.H09703 as tb1_H09703"
        sql += "," & "tb1.H09704 as tb1_H09704"
        sql += "," & "tb1.H09801 as tb1_H09801"
        sql += "," & "tb1.H09802 as tb1_H09802"
        sql += "," & "tb1.H09803 as tb1_H09803"
        sql += "," & "tb1.H09804 as tb1_H09804"
        sql += "," & "tb1.H09901 as tb1_H09901"
        sql += "," & "tb1.H09902 as tb1_H09902"
        sql += "," & "tb1.H09903 as tb1_H09903"
        sql += "," & "tb1.H09904 as tb1_H09904"
        sql += "," & "tb1.H10001 as tb1_H10001"
        sql += "," & "tb1.H10002 as tb1_H10002"
        sql += "," & "tb1.H10003 as tb1_H10003"
        sql += "," & "tb1.H10004 as tb1_H10004"
        ' Each ...I column pairs with one four-position group above. For example, H091I is the row
        ' total that the UPDATE later builds from the four values written to H09101 through
        ' H09104.
        sql += "," & "tb1.H091I as tb1_H091I"
        sql += "," & "tb1.H092I as tb1_H092I"
        sql += "," & "tb1.H093I as tb1_H093I"
        sql += "," & "tb1.H094I as tb1_H094I"
        sql += "," & "tb1.H095I as tb1_H095I"
        sql += "," & "tb1.H096I as tb1_H096I"
        sql += "," & "tb1.H097I as tb1_H097I"
        sql += "," & "tb1.H098I as tb1_H098I"
        sql += "," & "tb1.H099I as tb1_H099I"
        sql += "," & "tb1.H100I as tb1_H100I"
        sql += "," & "tb1.省令8条 as tb1_省令8条"
        ' The 様式22HF42 columns listed here match the set its UPDATE assigns: the H112, H115 and
        ' H118 groups, the H131 to H140 groups, the H152, H155 and H158 groups, and their ...I
        ' totals.
        sql += "," & "tb2.H11201 as tb2_H11201"
        sql += "," & "tb2.H11202 as tb2_H11202"
        sql += "," & "tb2.H11203 as tb2_H11203"
        sql += "," & "tb2.H11204 as tb2_H11204"
        sql += "," & "tb2.H11501 as tb2_H11501"
        sql += "," & "tb2.H11502 as tb2_H11502"
        sql += "," & "tb2.H11503 as tb2_H11503"
        sql += "," & "tb2.H11504 as tb2_H11504"
        sql += "," & "tb2.H11801 as tb2_H11801"
        sql += "," & "tb2.H11802 as tb2_H11802"
        sql += "," & "tb2.H11803 as tb2_H11803"
        sql += "," & "tb2.H11804 as tb2_H11804"
        sql += "," & "tb2.H13101 as tb2_H13101"
        sql += "," & "tb2.H13102 as tb2_H13102"
        sql += "," & "tb2.H13103 as tb2_H13103"
        sql += "," & "tb2.H13104 as tb2_H13104"
        sql += "," & "tb2.H13201 as tb2_H13201"
        sql += "," & "tb2.H13202 as tb2_H13202"
        sql += "," & "tb2.H13203 as tb2_H13203"
        sql += "," & "tb2.H13204 as tb2_H13204"
        ' H152xx sits between H132xx and H133xx, as it does in the UPDATE. This places it beside
        ' the other 様式22HF42 parts of the H133xx subtotal, which is H131xx + H132xx + H152xx +
        ' 様式22HF43.H192xx.
        sql += "," & "tb2.H15201 as tb2_H15201"
        sql += "," & "tb2.H15202 as tb2_H15202"
        sql += "," & "tb2.H15203 as tb2_H15203"
        sql += "," & "tb2.H15204 as tb2_H15204"
        sql += "," & "tb2.H13301 as tb2_H13301"
        sql += "," & "tb2.H13302 as tb2_H13302"
        sql += "," & "tb2.H13303 as tb2_H13303"
        sql += "," & "tb2.H13304 as tb2_H13304"
        sql += "," & "tb2.H13401 as tb2_H13401"
        sql += "," & "tb2.H13402 as tb2_H13402"
        sql += "," & "tb2.H13403 as tb2_H13403"
        sql += "," & "tb2.H13404 as tb2_H13404"
        sql += "," & "tb2.H13501 as tb2_H13501"
        sql += "," & "tb2.H13502 as tb2_H13502"
        sql += "," & "tb2.H13503 as tb2_H13503"
        sql += "," & "tb2.H13504 as tb2_H13504"
        sql += "," & "tb2.H15501 as tb2_H15501"
        sql += "," & "tb2.H15502 as tb2_H15502"
        sql += "," & "tb2.H15503 as tb2_H15503"
        sql += "," & "tb2.H15504 as tb2_H15504"
        sql += "," & "tb2.H13601 as tb2_H13601"
        sql += "," & "tb2.H13602 as tb2_H13602"
        sql += "," & "tb2.H13603 as tb2_H13603"
        sql += "," & "tb2.H13604 as tb2_H13604"
        sql += "," & "tb2.H13701 as tb2_H13701"
        sql += "," & "tb2.H13702 as tb2_H13702"
        sql += "," & "tb2.H13703 as tb2_H13703"
        sql += "," & "tb2.H13704 as tb2_H13704"
        sql += "," & "tb2.H13801 as tb2_H13801"
        sql += "," & "tb2.H13802 as tb2_H13802"
        sql += "," & "tb2.H13803 as tb2_H13803"
        sql += "," & "tb2.H13804 as tb2_H13804"
        sql += "," & "tb2.H15801 as tb2_H15801"
        sql += "," & "tb2.H15802 as tb2_H15802"
        sql += "," & "tb2.H15803 as tb2_H15803"
        sql += "," & "tb2.H15804 as tb2_H15804"
        sql += "," & "tb2.H13901 as tb2_H13901"
        sql += "," & "tb2.H13902 as tb2_H13902"
        sql += "," & "tb2.H13903 as tb2_H13903"
        sql += "," & "tb2.H13904 as tb2_H13904"
        sql += "," & "tb2.H14001 as tb2_H14001"
        sql += "," & "tb2.H14002 as tb2_H14002"
        sql += "," & "tb2.H14003 as tb2_H14003"
        sql += "," & "tb2.H14004 as tb2_H14004"
        ' Row totals for the sixteen 様式22HF42 groups, listed in the same order as the groups
        ' above.
        sql += "," & "tb2.H112I as tb2_H112I"
        sql += "," & "tb2.H115I as tb2_H115I"
        sql += "," & "tb2.H118I as tb2_H118I"
        sql += "," & "tb2.H131I as tb2_H131I"
        sql += "," & "tb2.H132I as tb2_H132I"
        sql += "," & "tb2.H152I as tb2_H152I"
        sql += "," & "tb2.H133I as tb2_H133I"
        sql += "," & "tb2.H134I as tb2_H134I"
        sql += "," & "tb2.H135I as tb2_H135I"
        sql += "," & "tb2.H155I as tb2_H155I"
        sql += "," & "tb2.H136I as tb2_H136I"
        sql += "," & "tb2.H137I as tb2_H137I"
        sql += "," & "tb2.H138I as tb2_H138I"
        sql += "," & "tb2.H158I as tb2_H158I"
        sql += "," & "tb2.H139I as tb2_H139I"
        sql += "," & "tb2.H140I as tb2_H140I"
        ' The 様式22HF43 columns form six four-position groups: H172, H175, H178, H192, H195 and
        ' H198. Each holds one set of 様式22HF13-based products, and their six row totals follow
        ' from tb3_H172I onward.
        sql += "," & "tb3.H17201 as tb3_H17201"
        sql += "," & "tb3.H17202 as tb3_H17202"
        sql += "," & "tb3.H17203 as tb3_H17203"
        sql += "," & "tb3.H17204 as tb3_H17204"
        sql += "," & "tb3.H17501 as tb3_H17501"
        sql += "," & "tb3.H17502 as tb3_H17502"
        sql += "," & "tb3.H17503 as tb3_H17503"
        sql += "," & "tb3.H17504 as tb3_H17504"
        sql += "," & "tb3.H17801 as tb3_H17801"
        sql += "," & "tb3.H17802 as tb3_H17802"
        sql += "," & "tb3.H17803 as tb3_H17803"
        sql += "," & "tb3.H17804 as tb3_H17804"
        sql += "," & "tb3.H19201 as tb3_H19201"
        sql += "," & "tb3.H19202 as tb3_H19202"
        sql += "," & "tb3.H19203 as tb3_H19203"
        sql += "," & "tb3.H19204 as tb3_H19204"
        sql += "," & "tb3.H19501 as tb3_H19501"
        sql += "," & "tb3.H19502 as tb3_H19502"
        sql += "," & "tb3.H19503 as tb3_H19503"
        sql += "," & "tb3.H19504 as tb3_H19504"
        sql += "," & "tb3.H19801 as tb3_H19801"
        sql += "," & "tb3.H19802 as tb3_H19802"
        sql += "," & "tb3.H19803 as tb3_H19803"
        sql += "," & "tb3.H19804 as tb3_H19804"
        sql += "," & "tb3.H172I as tb3_H172I"
        sql += "," & "tb3.H175I as tb3_H175I"
        sql += "," & "tb3.H178I as tb3_H178I"
        sql += "," & "tb3.H192I as tb3_H192I"
        sql += "," & "tb3.H195I as tb3_H195I"
        sql += "," & "tb3.H198I as tb3_H198I"

        ' The leading space separates the FROM clause from the last alias, because the select list
        ' ends without a space of its own.
        sql += " from 様式22HF4 as tb1"
        ' These are inner joins, so an insurer lacking a row in 様式22HF42 or 様式22HF43 for the same
        ' year, prefecture and insurer is skipped entirely. Its 様式22HF4 row is not updated either.
        ' Each joined row is assumed to be unique per key; duplicates would multiply the result
        ' rows, and the same targets would be rewritten more than once.
        sql += " inner join 様式22HF42 as tb2 on tb1.年度 = " & " tb2.年度 and tb1.都道府県番号 = " + " tb2.都道府県番号 and tb1.保険者番号 = " + " tb2.保険者番号"
        ' The second join repeats the same three-key condition against 様式22HF43, so a result row
        ' exists only when all three tables hold a row for that key. Mixing & and + in this line
        ' joins the text the same way, because every operand is a String literal.
        sql += " inner join 様式22HF43 as tb3 on tb1.年度 = " & " tb3.年度 and tb1.都道府県番号 = " + " tb3.都道府県番号 and tb1.保険者番号 = " + " tb3.保険者番号"

        ' gikbn1 picks the rows. With 0, only the insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ is matched. With 1,
        ' every insurer in the prefecture whose 保険者マスタ row has SEL = 1 is matched. Any other value
        ' matches nothing, so the routine updates no rows and still returns True. An insurer with
        ' no 保険者マスタ row gets NULL from the subquery, which is never = 1, so it is left out. Under
        ' standard SQL, two master rows for the same TCD/HCD make the scalar subquery an error.
        sql += " " & " where tb1.年度 = " & " '" & gﾈﾝﾄﾞ & "' " & " and " & " tb1.都道府県番号 = " & " " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " " & " and " & " ((" & " " & gikbn1.ToString & " = 0 " & " and " & " tb1.保険者番号 = " & " " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") " & " or " & " ( " & gikbn1.ToString & "= 1" & " " & " and  " & " (select SEL from 保険者マスタ where TCD = " & " tb1.都道府県番号 " & " and " & " HCD = tb1.保険者番号) " & " = 1)) "

        ' Everything from the query through the last UPDATE of the last insurer runs inside this
        ' Try. A failure in any lookup or statement, for any insurer, ends the whole run at the
        ' Catch.
        Try
            ' The reader returned for the finished SELECT text stays open for the whole loop.
            ' Refer2, Refer and db.ExecuteSql are called many times per row while it is open, and
            ' it is released only in Finally.
            dr1 = db.ExecuteSql2(sql)
            ' An empty result skips the loop and still falls through to return True.
            If dr1.HasRows = True Then
                ' Each pass handles one insurer completely before the next Read moves on. That
                ' work is 96 products built from 192 Refer2 lookups, five Refer lookups and three
                ' UPDATE statements.
                Do While dr1.Read = True

                    ' The keys are read through implicit conversion, which Option Strict Off
                    ' allows. A NULL year, prefecture or insurer number would throw
                    ' InvalidCastException here and abort the whole run through the Catch.
                    Dim tb1_年度 As DateTime = dr1("tb1_年度")
                    ' Prefecture and insurer numbers are held as Decimal and appended unquoted to
                    ' every filter below, so the database compares them as numbers. Only the year
                    ' is placed between quotes, and it goes in as the text VB produces when it
                    ' converts the DateTime.
                    Dim tb1_都道府県番号 As Decimal = dr1("tb1_都道府県番号")
                    Dim tb1_保険者番号 As Decimal = dr1("tb1_保険者番号")

                    ' Every lookup below filters on the current row's own year, prefecture and
                    ' insurer, so each product belongs to the row being updated. The product is
                    ' the 様式22HF3 value times the matching 様式22HF1 value at the same position
                    ' 01..04. For example, 1500 × 3 gives 4500.
                    Dim HUE0101 As Decimal = Refer2("様式22HF3", "H07801", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01701", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' Position 02 of the same pair, 様式22HF3.H07802 times 様式22HF1.H01702. As in
                    ' every product in this routine, the last two digits of both source columns
                    ' equal the position number, so positions 03 and 04 follow the same pattern.
                    Dim HUE0102 As Decimal = Refer2("様式22HF3", "H07802", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01702", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0103 As Decimal = Refer2("様式22HF3", "H07803", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01703", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0104 As Decimal = Refer2("様式22HF3", "H07804", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01704", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' HUE02 multiplies the 様式22HF3 column H088 by the 様式22HF1 column H013 and is
                    ' written to 様式22HF4.H092xx. Together with HUE01, it forms the 様式22HF4 half of
                    ' the YHUE01 subtotal.
                    Dim HUE0201 As Decimal = Refer2("様式22HF3", "H08801", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01301", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0202 As Decimal = Refer2("様式22HF3", "H08802", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01302", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0203 As Decimal = Refer2("様式22HF3", "H08803", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01303", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0204 As Decimal = Refer2("様式22HF3", "H08804", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01304", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' KHUE values use 様式22HF32 as the first factor. The second factor comes from
                    ' 様式22HF12 for KHUE01/05/07 and from 様式22HF13 for KHUE02/06/08. They are
                    ' written to 様式22HF42 and 様式22HF43 respectively, and also feed the 様式22HF4
                    ' subtotals.
                    Dim KHUE0101 As Decimal = Refer2("様式22HF32", "H09801", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02301", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' KHUE01 is 様式22HF32.H098 times 様式22HF12.H023. Its four positions land in
                    ' 様式22HF42.H112xx.
                    Dim KHUE0102 As Decimal = Refer2("様式22HF32", "H09802", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02302", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0103 As Decimal = Refer2("様式22HF32", "H09803", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02303", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0104 As Decimal = Refer2("様式22HF32", "H09804", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02304", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' KHUE02 is 様式22HF32.H108 times 様式22HF13.H093, and it lands in
                    ' 様式22HF43.H172xx. For example, a unit of 25 and a count of 8 give 200 at
                    ' position 01.
                    Dim KHUE0201 As Decimal = Refer2("様式22HF32", "H10801", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09301", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0202 As Decimal = Refer2("様式22HF32", "H10802", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09302", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0203 As Decimal = Refer2("様式22HF32", "H10803", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09303", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0204 As Decimal = Refer2("様式22HF32", "H10804", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09304", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' Subtotal per column position 01..04. It sums the two 様式22HF3-based products
                    ' and the two 様式22HF32-based products. This sum goes to 様式22HF4.H093xx, while
                    ' its KHUE0101 and KHUE0201 parts are stored in 様式22HF42.H112xx and
                    ' 様式22HF43.H172xx.
                    Dim YHUE0101 As Decimal = HUE0101 + HUE0201 + KHUE0101 + KHUE0201
                    ' A worked position 02: HUE0102 = 4500, HUE0202 = 600, KHUE0102 = 200 and
                    ' KHUE0202 = 100 give 5400. That 5400 is written to H09302 and also becomes
                    ' the first term of RHUE0102.
                    Dim YHUE0102 As Decimal = HUE0102 + HUE0202 + KHUE0102 + KHUE0202
                    Dim YHUE0103 As Decimal = HUE0103 + HUE0203 + KHUE0103 + KHUE0203
                    Dim YHUE0104 As Decimal = HUE0104 + HUE0204 + KHUE0104 + KHUE0204

                    ' HUE04 is 様式22HF3.H079 times 様式22HF1.H018, written to 様式22HF4.H094xx. It is
                    ' the first term of the YHUE04 subtotal.
                    Dim HUE0401 As Decimal = Refer2("様式22HF3", "H07901", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01801", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0402 As Decimal = Refer2("様式22HF3", "H07902", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01802", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0403 As Decimal = Refer2("様式22HF3", "H07903", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01803", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0404 As Decimal = Refer2("様式22HF3", "H07904", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01804", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' HUE05 is 様式22HF3.H089 times 様式22HF1.H014, written to 様式22HF4.H095xx.
                    Dim HUE0501 As Decimal = Refer2("様式22HF3", "H08901", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01401", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0502 As Decimal = Refer2("様式22HF3", "H08902", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01402", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0503 As Decimal = Refer2("様式22HF3", "H08903", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01403", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0504 As Decimal = Refer2("様式22HF3", "H08904", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01404", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' KHUE05 is 様式22HF32.H099 times 様式22HF12.H024, written to 様式22HF42.H115xx.
                    Dim KHUE0501 As Decimal = Refer2("様式22HF32", "H09901", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02401", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0502 As Decimal = Refer2("様式22HF32", "H09902", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02402", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0503 As Decimal = Refer2("様式22HF32", "H09903", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02403", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0504 As Decimal = Refer2("様式22HF32", "H09904", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02404", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' KHUE06 is 様式22HF32.H109 times 様式22HF13.H094, written to 様式22HF43.H175xx.
                    Dim KHUE0601 As Decimal = Refer2("様式22HF32", "H10901", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09401", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0602 As Decimal = Refer2("様式22HF32", "H10902", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09402", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0603 As Decimal = Refer2("様式22HF32", "H10903", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09403", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0604 As Decimal = Refer2("様式22HF32", "H10904", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09404", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' Despite the naming, this subtotal combines HUE04, HUE05, KHUE05 and KHUE06.
                    ' It is written to 様式22HF4.H096xx.
                    Dim YHUE0401 As Decimal = HUE0401 + HUE0501 + KHUE0501 + KHUE0601
                    ' For example, 300 + 50 + 20 + 10 gives 380 at position 02. The 380 becomes
                    ' 様式22HF4.H09602 and is also the second term of RHUE0102.
                    Dim YHUE0402 As Decimal = HUE0402 + HUE0502 + KHUE0502 + KHUE0602
                    Dim YHUE0403 As Decimal = HUE0403 + HUE0503 + KHUE0503 + KHUE0603
                    Dim YHUE0404 As Decimal = HUE0404 + HUE0504 + KHUE0504 + KHUE0604

                    ' HUE03 is 様式22HF3.H080 times 様式22HF1.H019, written to 様式22HF4.H097xx. It is
                    ' computed after HUE04 and HUE05, even though its target column comes later in
                    ' the table.
                    Dim HUE0301 As Decimal = Refer2("様式22HF3", "H08001", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01901", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0302 As Decimal = Refer2("様式22HF3", "H08002", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01902", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0303 As Decimal = Refer2("様式22HF3", "H08003", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01903", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0304 As Decimal = Refer2("様式22HF3", "H08004", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01904", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' HUE06 is 様式22HF3.H090 times 様式22HF1.H015, written to 様式22HF4.H098xx.
                    Dim HUE0601 As Decimal = Refer2("様式22HF3", "H09001", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01501", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0602 As Decimal = Refer2("様式22HF3", "H09002", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01502", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0603 As Decimal = Refer2("様式22HF3", "H09003", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01503", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE0604 As Decimal = Refer2("様式22HF3", "H09004", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF1", "H01504", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' KHUE07 is 様式22HF32.H100 times 様式22HF12.H025, written to 様式22HF42.H118xx.
                    Dim KHUE0701 As Decimal = Refer2("様式22HF32", "H10001", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02501", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0702 As Decimal = Refer2("様式22HF32", "H10002", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02502", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0703 As Decimal = Refer2("様式22HF32", "H10003", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02503", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0704 As Decimal = Refer2("様式22HF32", "H10004", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H02504", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' KHUE08 is 様式22HF32.H110 times 様式22HF13.H095, written to 様式22HF43.H178xx.
                    Dim KHUE0801 As Decimal = Refer2("様式22HF32", "H11001", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09501", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0802 As Decimal = Refer2("様式22HF32", "H11002", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09502", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0803 As Decimal = Refer2("様式22HF32", "H11003", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09503", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE0804 As Decimal = Refer2("様式22HF32", "H11004", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H09504", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' Despite the naming, this subtotal combines HUE03, HUE06, KHUE07 and KHUE08.
                    ' It is written to 様式22HF4.H099xx.
                    Dim YHUE0301 As Decimal = HUE0301 + HUE0601 + KHUE0701 + KHUE0801
                    ' For example, HUE0302 = 200, HUE0602 = 50, KHUE0702 = 10 and KHUE0802 = 0
                    ' give 260 for H09902.
                    Dim YHUE0302 As Decimal = HUE0302 + HUE0602 + KHUE0702 + KHUE0802
                    Dim YHUE0303 As Decimal = HUE0303 + HUE0603 + KHUE0703 + KHUE0803
                    Dim YHUE0304 As Decimal = HUE0304 + HUE0604 + KHUE0704 + KHUE0804

                    ' Grand total per column position. It adds the three subtotals in the order
                    ' 01, 04, 03, matching 様式22HF4.H100xx = H093xx + H096xx + H099xx. For example,
                    ' 370 + 150 + 80 = 600.
                    Dim RHUE0101 As Decimal = YHUE0101 + YHUE0401 + YHUE0301
                    ' Each position is totalled on its own, and no line here sums across positions
                    ' 01..04. Those cross-position sums are left to the ...I expressions in the
                    ' UPDATE statements.
                    Dim RHUE0102 As Decimal = YHUE0102 + YHUE0402 + YHUE0302
                    Dim RHUE0103 As Decimal = YHUE0103 + YHUE0403 + YHUE0303
                    Dim RHUE0104 As Decimal = YHUE0104 + YHUE0404 + YHUE0304


                    ' The second half repeats the first half's unit columns
                    ' (様式22HF3.H078/H088/H079/H089/H080/H090 and
                    ' 様式22HF32.H098/H108/H099/H109/H100/H110). It pairs them with different count
                    ' columns from 様式22HF12 and 様式22HF13. A change to a unit column in one half
                    ' must be mirrored in the other to keep the two sets consistent. Its results
                    ' go to 様式22HF42 and 様式22HF43 only.
                    Dim HUE1101 As Decimal = Refer2("様式22HF3", "H07801", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05701", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' HUE11 reuses the 様式22HF3.H078 unit of HUE01 but multiplies it by
                    ' 様式22HF12.H057, and it goes to 様式22HF42.H131xx. For example, a unit of 1500
                    ' and a count of 2 give 3000.
                    Dim HUE1102 As Decimal = Refer2("様式22HF3", "H07802", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05702", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1103 As Decimal = Refer2("様式22HF3", "H07803", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05703", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1104 As Decimal = Refer2("様式22HF3", "H07804", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05704", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' HUE13 reuses the 様式22HF3.H088 unit of HUE02 with 様式22HF12.H053 and goes to
                    ' 様式22HF42.H132xx.
                    Dim HUE1301 As Decimal = Refer2("様式22HF3", "H08801", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05301", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1302 As Decimal = Refer2("様式22HF3", "H08802", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05302", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1303 As Decimal = Refer2("様式22HF3", "H08803", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05303", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1304 As Decimal = Refer2("様式22HF3", "H08804", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05304", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' KHUE11 reuses the 様式22HF32.H098 unit of KHUE01 with the count 様式22HF12.H063
                    ' and goes to 様式22HF42.H152xx.
                    Dim KHUE1101 As Decimal = Refer2("様式22HF32", "H09801", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06301", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1102 As Decimal = Refer2("様式22HF32", "H09802", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06302", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1103 As Decimal = Refer2("様式22HF32", "H09803", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06303", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1104 As Decimal = Refer2("様式22HF32", "H09804", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06304", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' KHUE12 reuses the 様式22HF32.H108 unit of KHUE02 with 様式22HF13.H113 and goes
                    ' to 様式22HF43.H192xx.
                    Dim KHUE1201 As Decimal = Refer2("様式22HF32", "H10801", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11301", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1202 As Decimal = Refer2("様式22HF32", "H10802", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11302", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1203 As Decimal = Refer2("様式22HF32", "H10803", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11303", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1204 As Decimal = Refer2("様式22HF32", "H10804", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11304", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' Subtotal written to 様式22HF42.H133xx. Its KHUE12 part is stored separately in
                    ' 様式22HF43.H192xx.
                    Dim YHUE1101 As Decimal = HUE1101 + HUE1301 + KHUE1101 + KHUE1201
                    ' For example, HUE1102 = 3000, HUE1302 = 500, KHUE1102 = 200 and KHUE1202 =
                    ' 100 give 3800 for 様式22HF42.H13302.
                    Dim YHUE1102 As Decimal = HUE1102 + HUE1302 + KHUE1102 + KHUE1202
                    Dim YHUE1103 As Decimal = HUE1103 + HUE1303 + KHUE1103 + KHUE1203
                    Dim YHUE1104 As Decimal = HUE1104 + HUE1304 + KHUE1104 + KHUE1204

                    ' HUE14 reuses the 様式22HF3.H079 unit of HUE04 with 様式22HF12.H058 and is
                    ' written to 様式22HF42.H134xx.
                    Dim HUE1401 As Decimal = Refer2("様式22HF3", "H07901", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05801", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1402 As Decimal = Refer2("様式22HF3", "H07902", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05802", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1403 As Decimal = Refer2("様式22HF3", "H07903", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05803", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1404 As Decimal = Refer2("様式22HF3", "H07904", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05804", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' HUE15 reuses the 様式22HF3.H089 unit of HUE05 with 様式22HF12.H054 and is
                    ' written to 様式22HF42.H135xx.
                    Dim HUE1501 As Decimal = Refer2("様式22HF3", "H08901", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05401", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1502 As Decimal = Refer2("様式22HF3", "H08902", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05402", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1503 As Decimal = Refer2("様式22HF3", "H08903", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05403", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1504 As Decimal = Refer2("様式22HF3", "H08904", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05404", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' KHUE15 reuses the 様式22HF32.H099 unit of KHUE05 with 様式22HF12.H064 and is
                    ' written to 様式22HF42.H155xx.
                    Dim KHUE1501 As Decimal = Refer2("様式22HF32", "H09901", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06401", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1502 As Decimal = Refer2("様式22HF32", "H09902", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06402", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1503 As Decimal = Refer2("様式22HF32", "H09903", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06403", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1504 As Decimal = Refer2("様式22HF32", "H09904", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06404", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' KHUE16 reuses the 様式22HF32.H109 unit of KHUE06 with 様式22HF13.H114 and is
                    ' written to 様式22HF43.H195xx.
                    Dim KHUE1601 As Decimal = Refer2("様式22HF32", "H10901", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11401", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1602 As Decimal = Refer2("様式22HF32", "H10902", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11402", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1603 As Decimal = Refer2("様式22HF32", "H10903", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11403", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1604 As Decimal = Refer2("様式22HF32", "H10904", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11404", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' Subtotal written to 様式22HF42.H136xx. Its KHUE16 part is stored separately in
                    ' 様式22HF43.H195xx.
                    Dim YHUE1401 As Decimal = HUE1401 + HUE1501 + KHUE1501 + KHUE1601
                    Dim YHUE1402 As Decimal = HUE1402 + HUE1502 + KHUE1502 + KHUE1602
                    Dim YHUE1403 As Decimal = HUE1403 + HUE1503 + KHUE1503 + KHUE1603
                    Dim YHUE1404 As Decimal = HUE1404 + HUE1504 + KHUE1504 + KHUE1604

                    ' HUE12 reuses the 様式22HF3.H080 unit of HUE03 with 様式22HF12.H059 and is
                    ' written to 様式22HF42.H137xx, so it feeds the subtotal named 13 below.
                    Dim HUE1201 As Decimal = Refer2("様式22HF3", "H08001", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05901", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1202 As Decimal = Refer2("様式22HF3", "H08002", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05902", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1203 As Decimal = Refer2("様式22HF3", "H08003", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05903", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1204 As Decimal = Refer2("様式22HF3", "H08004", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05904", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' HUE16 reuses the 様式22HF3.H090 unit of HUE06 with 様式22HF12.H055 and is
                    ' written to 様式22HF42.H138xx.
                    Dim HUE1601 As Decimal = Refer2("様式22HF3", "H09001", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05501", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1602 As Decimal = Refer2("様式22HF3", "H09002", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05502", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1603 As Decimal = Refer2("様式22HF3", "H09003", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05503", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim HUE1604 As Decimal = Refer2("様式22HF3", "H09004", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H05504", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' KHUE17 reuses the 様式22HF32.H100 unit of KHUE07 with 様式22HF12.H065 and is
                    ' written to 様式22HF42.H158xx.
                    Dim KHUE1701 As Decimal = Refer2("様式22HF32", "H10001", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06501", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1702 As Decimal = Refer2("様式22HF32", "H10002", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06502", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1703 As Decimal = Refer2("様式22HF32", "H10003", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06503", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1704 As Decimal = Refer2("様式22HF32", "H10004", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF12", "H06504", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    ' KHUE18 reuses the 様式22HF32.H110 unit of KHUE08 with 様式22HF13.H115 and is
                    ' written to 様式22HF43.H198xx.
                    Dim KHUE1801 As Decimal = Refer2("様式22HF32", "H11001", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11501", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1802 As Decimal = Refer2("様式22HF32", "H11002", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11502", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1803 As Decimal = Refer2("様式22HF32", "H11003", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11503", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")
                    Dim KHUE1804 As Decimal = Refer2("様式22HF32", "H11004", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") * Refer2("様式22HF13", "H11504", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "")

                    ' This subtotal is named 13 but is built from HUE12, HUE16, KHUE17 and KHUE18.
                    ' It is written to 様式22HF42.H139xx. Its KHUE18 part is stored in
                    ' 様式22HF43.H198xx.
                    Dim YHUE1301 As Decimal = HUE1201 + HUE1601 + KHUE1701 + KHUE1801
                    Dim YHUE1302 As Decimal = HUE1202 + HUE1602 + KHUE1702 + KHUE1802
                    Dim YHUE1303 As Decimal = HUE1203 + HUE1603 + KHUE1703 + KHUE1803
                    Dim YHUE1304 As Decimal = HUE1204 + HUE1604 + KHUE1704 + KHUE1804

                    ' Second grand total, written to 様式22HF42.H140xx. It adds the three subtotals
                    ' in the same 01, 04, 03 order as the first half.
                    Dim RHUE1101 As Decimal = YHUE1101 + YHUE1401 + YHUE1301
                    ' For example, YHUE1102 = 3800, YHUE1402 = 400 and YHUE1302 = 100 make
                    ' RHUE1102 = 4300, which becomes 様式22HF42.H14002.
                    Dim RHUE1102 As Decimal = YHUE1102 + YHUE1402 + YHUE1302
                    Dim RHUE1103 As Decimal = YHUE1103 + YHUE1403 + YHUE1303
                    Dim RHUE1104 As Decimal = YHUE1104 + YHUE1404 + YHUE1304

                    ' The same sql variable is reused. Once ExecuteSql2 has returned the reader,
                    ' the SELECT text is no longer needed. Each UPDATE begins with a plain
                    ' assignment rather than +=, so no text carries over from the previous table
                    ' or the previous insurer.
                    sql = "UPDATE 様式22HF4 SET "
                    ' The four H010xx values are copied from 様式22HF2 and written as quoted text,
                    ' unlike the computed columns, which are written as bare numbers.
                    sql += " " & "H01001 = " & " '" & Refer("様式22HF2", "H01001", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") & "'"
                    ' Like H01001, each H010xx value comes from Refer rather than Refer2, and
                    ' whatever it returns is placed between single quotes as is.
                    sql += "," & "H01002 = " & " '" & Refer("様式22HF2", "H01002", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") & "'"
                    sql += "," & "H01003 = " & " '" & Refer("様式22HF2", "H01003", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") & "'"
                    sql += "," & "H01004 = " & " '" & Refer("様式22HF2", "H01004", "年度 = '" & tb1_年度 & "' And 都道府県番号 = " & tb1_都道府県番号 & " And 保険者番号 = " & tb1_保険者番号, "") & "'"
                    ' From here on, each computed value is appended bare after "= ", so the text
                    ' VB makes from the Decimal is what the database parses. For example, HUE0101
                    ' = 4500 yields "H09101 =  4500".
                    sql += "," & "H09101 = " & " " & HUE0101
                    sql += "," & "H09102 = " & " " & HUE0102
                    sql += "," & "H09103 = " & " " & HUE0103
                    sql += "," & "H09104 = " & " " & HUE0104

                    ' H092xx holds HUE02, the second 様式22HF4 part of the H093xx subtotal written
                    ' next.
                    sql += "," & "H09201 = " & " " & HUE0201
                    sql += "," & "H09202 = " & " " & HUE0202
                    sql += "," & "H09203 = " & " " & HUE0203
                    sql += "," & "H09204 = " & " " & HUE0204

                    ' H093xx is the only 様式22HF4 column here that mixes in values written to the
                    ' other two tables. It equals H091xx + H092xx + 様式22HF42.H112xx +
                    ' 様式22HF43.H172xx. For example, 100 + 200 + 30 + 40 = 370. H096xx and H099xx
                    ' follow the same rule with H115/H175 and H118/H178.
                    sql += "," & "H09301 = " & " " & YHUE0101
                    sql += "," & "H09302 = " & " " & YHUE0102
                    sql += "," & "H09303 = " & " " & YHUE0103
                    sql += "," & "H09304 = " & " " & YHUE0104

                    ' H094xx and H095xx hold HUE04 and HUE05, the 様式22HF4 parts of the H096xx
                    ' subtotal that follows.
                    sql += "," & "H09401 = " & " " & HUE0401
                    sql += "," & "H09402 = " & " " & HUE0402
                    sql += "," & "H09403 = " & " " & HUE0403
                    sql += "," & "H09404 = " & " " & HUE0404

                    sql += "," & "H09501 = " & " " & HUE0501
                    sql += "," & "H09502 = " & " " & HUE0502
                    sql += "," & "H09503 = " & " " & HUE0503
                    sql += "," & "H09504 = " & " " & HUE0504

                    sql += "," & "H09601 = " & " " & YHUE0401
                    sql += "," & "H09602 = " & " " & YHUE0402
                    sql += "," & "H09603 = " & " " & YHUE0403
                    sql += "," & "H09604 = " & " " & YHUE0404

                    ' H097xx receives HUE03 and H098xx receives HUE06. These are the 様式22HF4 parts
                    ' of H099xx, so the column numbers run in report order rather than in the
                    ' order the variables were computed.
                    sql += "," & "H09701 = " & " " & HUE0301
                    sql += "," & "H09702 = " & " " & HUE0302
                    sql += "," & "H09703 = " & " " & HUE0303
                    sql += "," & "H09704 = " & " " & HUE0304

                    sql += "," & "H09801 = " & " " & HUE0601
                    sql += "," & "H09802 = " & " " & HUE0602
                    sql += "," & "H09803 = " & " " & HUE0603
                    sql += "," & "H09804 = " & " " & HUE0604

                    sql += "," & "H09901 = " & " " & YHUE0301
                    sql += "," & "H09902 = " & " " & YHUE0302
                    sql += "," & "H09903 = " & " " & YHUE0303
                    sql += "," & "H09904 = " & " " & YHUE0304

                    ' H100xx receives the grand total. Within this same statement it equals H093xx
                    ' + H096xx + H099xx, so the four groups agree once the UPDATE succeeds.
                    sql += "," & "H10001 = " & " " & RHUE0101
                    sql += "," & "H10002 = " & " " & RHUE0102
                    sql += "," & "H10003 = " & " " & RHUE0103
                    sql += "," & "H10004 = " & " " & RHUE0104

                    ' In VB, + binds tighter than &, so the four Decimals are added as numbers
                    ' before the result is appended to the text. For example, 10, 20, 30 and 40
                    ' give "100", not "10203040". Keep the sum free of & or string operands, or
                    ' the digits would be concatenated instead.
                    sql += "," & "H091I = " & " " & HUE0101 + HUE0102 + HUE0103 + HUE0104
                    ' A worked case for H092I: 600 + 700 + 0 + 100 is added first, and only then
                    ' is the result 1400 appended to the text.
                    sql += "," & "H092I = " & " " & HUE0201 + HUE0202 + HUE0203 + HUE0204
                    ' H093I sums the four subtotals. It therefore also equals H091I + H092I plus
                    ' the row totals written to 様式22HF42.H112I and 様式22HF43.H172I for this
                    ' insurer.
                    sql += "," & "H093I = " & " " & YHUE0101 + YHUE0102 + YHUE0103 + YHUE0104
                    sql += "," & "H094I = " & " " & HUE0401 + HUE0402 + HUE0403 + HUE0404
                    sql += "," & "H095I = " & " " & HUE0501 + HUE0502 + HUE0503 + HUE0504
                    ' H096I likewise equals H094I + H095I + 様式22HF42.H115I + 様式22HF43.H175I,
                    ' because every position's subtotal holds those four parts.
                    sql += "," & "H096I = " & " " & YHUE0401 + YHUE0402 + YHUE0403 + YHUE0404
                    sql += "," & "H097I = " & " " & HUE0301 + HUE0302 + HUE0303 + HUE0304
                    sql += "," & "H098I = " & " " & HUE0601 + HUE0602 + HUE0603 + HUE0604
                    sql += "," & "H099I = " & " " & YHUE0301 + YHUE0302 + YHUE0303 + YHUE0304
                    ' H100I sums the four grand totals. Within Decimal precision, it equals H093I
                    ' + H096I + H099I of this same statement.
                    sql += "," & "H100I = " & " " & RHUE0101 + RHUE0102 + RHUE0103 + RHUE0104
                    ' The 算定省令 lookup uses the columns NENDO, TCD and HCD in place of the 年度,
                    ' 都道府県番号 and 保険者番号 names used by the report tables.
                    sql += "," & "省令8条 = " & " '" & Refer("算定省令", "基盤", "NENDO = '" & tb1_年度 & "' And TCD = " & tb1_都道府県番号 & " And HCD = " & tb1_保険者番号, "") & "'"
                    ' The PKSEQ from the joined result pins this update to the one 様式22HF4 row
                    ' that matched the join.
                    sql += " where PKSEQ = " & dr1("tb1_PKSEQ") & ";"
                    ' Each UPDATE runs on its own call, one row and one table at a time. Nothing
                    ' in this routine rolls back. If a later statement throws, the rows already
                    ' written, including this row's 様式22HF4 update, keep their new values.
                    db.ExecuteSql(sql)

                    ' 様式22HF42 receives the 様式22HF12-based KHUE products, the whole second half of
                    ' HUE products, and its subtotals and grand total.
                    sql = "UPDATE 様式22HF42 SET "
                    ' KHUE01 goes here, so H11201 holds one of the four terms that made up
                    ' 様式22HF4.H09301 in the statement just run.
                    sql += " " & "H11201 = " & " " & KHUE0101
                    sql += "," & "H11202 = " & " " & KHUE0102
                    sql += "," & "H11203 = " & " " & KHUE0103
                    sql += "," & "H11204 = " & " " & KHUE0104

                    ' H115xx holds KHUE05, one of the four parts of 様式22HF4.H096xx.
                    sql += "," & "H11501 = " & " " & KHUE0501
                    sql += "," & "H11502 = " & " " & KHUE0502
                    sql += "," & "H11503 = " & " " & KHUE0503
                    sql += "," & "H11504 = " & " " & KHUE0504

                    ' H118xx holds KHUE07, one of the four parts of 様式22HF4.H099xx.
                    sql += "," & "H11801 = " & " " & KHUE0701
                    sql += "," & "H11802 = " & " " & KHUE0702
                    sql += "," & "H11803 = " & " " & KHUE0703
                    sql += "," & "H11804 = " & " " & KHUE0704

                    ' H131xx and H132xx receive HUE11 and HUE13, the first two terms of the H133xx
                    ' subtotal below.
                    sql += "," & "H13101 = " & " " & HUE1101
                    sql += "," & "H13102 = " & " " & HUE1102
                    sql += "," & "H13103 = " & " " & HUE1103
                    sql += "," & "H13104 = " & " " & HUE1104

                    sql += "," & "H13201 = " & " " & HUE1301
                    sql += "," & "H13202 = " & " " & HUE1302
                    sql += "," & "H13203 = " & " " & HUE1303
                    sql += "," & "H13204 = " & " " & HUE1304

                    ' H152xx holds KHUE11. Together with H131xx, H132xx and 様式22HF43.H192xx, it
                    ' makes up H133xx.
                    sql += "," & "H15201 = " & " " & KHUE1101
                    sql += "," & "H15202 = " & " " & KHUE1102
                    sql += "," & "H15203 = " & " " & KHUE1103
                    sql += "," & "H15204 = " & " " & KHUE1104

                    sql += "," & "H13301 = " & " " & YHUE1101
                    sql += "," & "H13302 = " & " " & YHUE1102
                    sql += "," & "H13303 = " & " " & YHUE1103
                    sql += "," & "H13304 = " & " " & YHUE1104

                    ' H134xx and H135xx receive HUE14 and HUE15, the first two terms of H136xx.
                    sql += "," & "H13401 = " & " " & HUE1401
                    sql += "," & "H13402 = " & " " & HUE1402
                    sql += "," & "H13403 = " & " " & HUE1403
                    sql += "," & "H13404 = " & " " & HUE1404

                    sql += "," & "H13501 = " & " " & HUE1501
                    sql += "," & "H13502 = " & " " & HUE1502
                    sql += "," & "H13503 = " & " " & HUE1503
                    sql += "," & "H13504 = " & " " & HUE1504

                    ' H155xx holds KHUE15, the 様式22HF32-based part of H136xx that stays in this
                    ' table. Its partner KHUE16 goes to 様式22HF43.H195xx.
                    sql += "," & "H15501 = " & " " & KHUE1501
                    sql += "," & "H15502 = " & " " & KHUE1502
                    sql += "," & "H15503 = " & " " & KHUE1503
                    sql += "," & "H15504 = " & " " & KHUE1504

                    sql += "," & "H13601 = " & " " & YHUE1401
                    sql += "," & "H13602 = " & " " & YHUE1402
                    sql += "," & "H13603 = " & " " & YHUE1403
                    sql += "," & "H13604 = " & " " & YHUE1404

                    ' H137xx and H138xx receive HUE12 and HUE16, the first two terms of H139xx.
                    sql += "," & "H13701 = " & " " & HUE1201
                    sql += "," & "H13702 = " & " " & HUE1202
                    sql += "," & "H13703 = " & " " & HUE1203
                    sql += "," & "H13704 = " & " " & HUE1204

                    sql += "," & "H13801 = " & " " & HUE1601
                    sql += "," & "H13802 = " & " " & HUE1602
                    sql += "," & "H13803 = " & " " & HUE1603
                    sql += "," & "H13804 = " & " " & HUE1604

                    ' H158xx holds KHUE17. Its partner KHUE18 is written to 様式22HF43.H198xx by the
                    ' third statement.
                    sql += "," & "H15801 = " & " " & KHUE1701
                    sql += "," & "H15802 = " & " " & KHUE1702
                    sql += "," & "H15803 = " & " " & KHUE1703
                    sql += "," & "H15804 = " & " " & KHUE1704

                    sql += "," & "H13901 = " & " " & YHUE1301
                    sql += "," & "H13902 = " & " " & YHUE1302
                    sql += "," & "H13903 = " & " " & YHUE1303
                    sql += "," & "H13904 = " & " " & YHUE1304

                    ' H140xx receives the second grand total. Within this statement it equals
                    ' H133xx + H136xx + H139xx.
                    sql += "," & "H14001 = " & " " & RHUE1101
                    sql += "," & "H14002 = " & " " & RHUE1102
                    sql += "," & "H14003 = " & " " & RHUE1103
                    sql += "," & "H14004 = " & " " & RHUE1104

                    ' The ...I columns are row totals across positions 01..04 of each group. As
                    ' above, + is evaluated before &.
                    sql += "," & "H112I = " & " " & KHUE0101 + KHUE0102 + KHUE0103 + KHUE0104
                    ' For example, KHUE0501 to KHUE0504 of 20, 0, 15 and 5 give H115I = 40.
                    sql += "," & "H115I = " & " " & KHUE0501 + KHUE0502 + KHUE0503 + KHUE0504
                    sql += "," & "H118I = " & " " & KHUE0701 + KHUE0702 + KHUE0703 + KHUE0704
                    ' H131I is the first row total of the second half. It is built from the four
                    ' HUE11 products.
                    sql += "," & "H131I = " & " " & HUE1101 + HUE1102 + HUE1103 + HUE1104

                    sql += "," & "H132I = " & " " & HUE1301 + HUE1302 + HUE1303 + HUE1304
                    sql += "," & "H152I = " & " " & KHUE1101 + KHUE1102 + KHUE1103 + KHUE1104
                    ' H133I equals H131I + H132I + H152I + 様式22HF43.H192I, because each position's
                    ' subtotal holds those four parts.
                    sql += "," & "H133I = " & " " & YHUE1101 + YHUE1102 + YHUE1103 + YHUE1104
                    sql += "," & "H134I = " & " " & HUE1401 + HUE1402 + HUE1403 + HUE1404
                    sql += "," & "H135I = " & " " & HUE1501 + HUE1502 + HUE1503 + HUE1504
                    sql += "," & "H155I = " & " " & KHUE1501 + KHUE1502 + KHUE1503 + KHUE1504
                    sql += "," & "H136I = " & " " & YHUE1401 + YHUE1402 + YHUE1403 + YHUE1404
                    sql += "," & "H137I = " & " " & HUE1201 + HUE1202 + HUE1203 + HUE1204
                    sql += "," & "H138I = " & " " & HUE1601 + HUE1602 + HUE1603 + HUE1604
                    sql += "," & "H158I = " & " " & KHUE1701 + KHUE1702 + KHUE1703 + KHUE1704

                    sql += "," & "H139I = " & " " & YHUE1301 + YHUE1302 + YHUE1303 + YHUE1304
                    ' H140I sums the four second-half grand totals and so equals H133I + H136I +
                    ' H139I.
                    sql += "," & "H140I = " & " " & RHUE1101 + RHUE1102 + RHUE1103 + RHUE1104
                    ' Targets the 様式22HF42 row joined to the same year, prefecture and insurer as
                    ' the 様式22HF4 row just updated.
                    sql += " where PKSEQ = " & dr1("tb2_PKSEQ") & ";"
                    ' Runs second. By this point the 様式22HF4 row already holds H093xx, H096xx and
                    ' H099xx values that include the H112xx, H115xx and H118xx values this
                    ' statement writes.
                    db.ExecuteSql(sql)


                    ' 様式22HF43 receives only the six 様式22HF13-based KHUE groups and their totals.
                    ' These values are also counted inside the subtotals stored in the other two
                    ' tables, so all three tables must be updated together.
                    sql = "UPDATE 様式22HF43 SET "
                    ' Only KHUE products go to this table. Its six groups are the 様式22HF13-based
                    ' parts of the subtotals H093, H096 and H099 in 様式22HF4 and of H133, H136 and
                    ' H139 in 様式22HF42.
                    sql += " " & "H17201 = " & " " & KHUE0201
                    sql += "," & "H17202 = " & " " & KHUE0202
                    sql += "," & "H17203 = " & " " & KHUE0203
                    sql += "," & "H17204 = " & " " & KHUE0204

                    sql += "," & "H17501 = " & " " & KHUE0601
                    sql += "," & "H17502 = " & " " & KHUE0602
                    sql += "," & "H17503 = " & " " & KHUE0603
                    sql += "," & "H17504 = " & " " & KHUE0604

                    sql += "," & "H17801 = " & " " & KHUE0801
                    sql += "," & "H17802 = " & " " & KHUE0802
                    sql += "," & "H17803 = " & " " & KHUE0803
                    sql += "," & "H17804 = " & " " & KHUE0804

                    ' The second-half groups H192, H195 and H198 follow the three first-half
                    ' groups. They pair with the 様式22HF42 subtotals H133, H136 and H139.
                    sql += "," & "H19201 = " & " " & KHUE1201
                    sql += "," & "H19202 = " & " " & KHUE1202
                    sql += "," & "H19203 = " & " " & KHUE1203
                    sql += "," & "H19204 = " & " " & KHUE1204

                    sql += "," & "H19501 = " & " " & KHUE1601
                    sql += "," & "H19502 = " & " " & KHUE1602
                    sql += "," & "H19503 = " & " " & KHUE1603
                    sql += "," & "H19504 = " & " " & KHUE1604

                    sql += "," & "H19801 = " & " " & KHUE1801
                    sql += "," & "H19802 = " & " " & KHUE1802
                    sql += "," & "H19803 = " & " " & KHUE1803
                    sql += "," & "H19804 = " & " " & KHUE1804

                    ' The six row totals, each taken over positions 01..04. For example, 200 + 100
                    ' + 0 + 50 gives H172I = 350.
                    sql += "," & "H172I = " & " " & KHUE0201 + KHUE0202 + KHUE0203 + KHUE0204
                    sql += "," & "H175I = " & " " & KHUE0601 + KHUE0602 + KHUE0603 + KHUE0604
                    sql += "," & "H178I = " & " " & KHUE0801 + KHUE0802 + KHUE0803 + KHUE0804
                    sql += "," & "H192I = " & " " & KHUE1201 + KHUE1202 + KHUE1203 + KHUE1204
                    sql += "," & "H195I = " & " " & KHUE1601 + KHUE1602 + KHUE1603 + KHUE1604
                    sql += "," & "H198I = " & " " & KHUE1801 + KHUE1802 + KHUE1803 + KHUE1804

                    ' Targets the 様式22HF43 row from the same joined result.
                    sql += " where PKSEQ = " & dr1("tb3_PKSEQ") & ";"
                    ' The last statement for this insurer. The loop calls Read again only after it
                    ' returns, so all three tables for one insurer are written before the next
                    ' insurer begins.
                    db.ExecuteSql(sql)

                Loop

            End If
            基022F4更 = True

        Catch ex As Exception

            ' The routine name is prefixed to the message, and the original exception is kept as
            ' InnerException, so the failing step can be traced. Because of this rethrow, the
            ' function never completes with False.
            Throw New Exception("基022F4更 " & ex.Message, ex)

        Finally
            ' dr1 is still Nothing when ExecuteSql2 itself throws. The check keeps a
            ' NullReferenceException from replacing the wrapped exception. The reader is disposed
            ' on both the success and the failure path.
            If dr1 IsNot Nothing Then
                ' Disposing releases the reader both after a normal finish and while the wrapped
                ' exception is being rethrown.
                dr1.Dispose()
            End If

        End Try

    End Function
End Class
