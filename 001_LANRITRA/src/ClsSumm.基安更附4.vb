' Recalculates columns X0204, X0304, X04_7 through X09_8 and X10 of 基盤安定表 for the rows of the
' current year and prefecture whose insurer has Y024F = 1 in 基様式選択表. For each selected row, Refer2
' fetches flags and amounts from the 様式24 tables, filtered by that row's year, prefecture and
' insurer. The flags split the amounts into two groups, which are summed and written back with one
' UPDATE keyed by PKSEQ. The globals gﾈﾝﾄﾞ and gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ must hold the target year and
' prefecture before the call.
Imports System.Data.Odbc

Partial Public Class ClsSumm


    '-------------------------------------------------------------------------------
    '　機能：基安更附4
    '　引数：なし
    '　戻値：True：成功、False：失敗
    '-------------------------------------------------------------------------------
    Public Function 基安更附4() As Boolean
        Dim OIRda As OdbcDataReader = Nothing
        ' Stays False until the whole loop has finished; because every exception is rethrown
        ' below, the method in practice either returns True or throws.
        Dim flag As Boolean = False
        Dim strSQL As String = ""
        Dim UPSQL As String = ""

        strSQL = "select "
        strSQL += " tb1.PKSEQ as tb1_PKSEQ"
        strSQL += ",tb1.年度 as tb1_年度"
        strSQL += ",tb1.都道府県番号 as tb1_都道府県番号"
        strSQL += ",tb1.保険者番号 as tb1_保険者番号"
        strSQL += ",tb1.X0204 as tb1_X0204"
        strSQL += ",tb1.X0304 as tb1_X0304"
        strSQL += ",tb1.X04_7 as tb1_X04_7"
        strSQL += ",tb1.X04_8 as tb1_X04_8"
        strSQL += ",tb1.X05_7 as tb1_X05_7"
        strSQL += ",tb1.X05_8 as tb1_X05_8"
        strSQL += ",tb1.X06_7 as tb1_X06_7"
        strSQL += ",tb1.X06_8 as tb1_X06_8"
        strSQL += ",tb1.X07_7 as tb1_X07_7"
        strSQL += ",tb1.X07_8 as tb1_X07_8"
        strSQL += ",tb1.X08_7 as tb1_X08_7"
        strSQL += ",tb1.X08_8 as tb1_X08_8"
        strSQL += ",tb1.X09_7 as tb1_X09_7"
        strSQL += ",tb1.X09_8 as tb1_X09_8"
        strSQL += ",tb1.X10 as tb1_X10"
        strSQL += ",tb1.X0904 as tb1_X0904"
        strSQL += ",tb1.X0905 as tb1_X0905"
        strSQL += ",tb1.X0906 as tb1_X0906"
        strSQL += " from 基盤安定表 as tb1"
        ' The year is inserted quoted as text, while the prefecture number is appended unquoted as
        ' a number; both come from globals that must already be set.
        strSQL += "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' "
        strSQL += " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString() & ""
        ' Correlated subquery: a row is kept only when 基様式選択表 has Y024F = 1 for the same year,
        ' prefecture and insurer; if no such row exists the subquery yields NULL and the
        ' comparison drops the row.
        strSQL += " and " & _
                  "  (select Y024F from 基様式選択表 where  NENDO = tb1.年度" & _
                  "  and  TCD = tb1.都道府県番号  and  HCD = tb1.保険者番号) " _
                  & " = 1 "
        Try
            ' The reader stays open for the whole loop and is disposed in the Finally block.
            OIRda = db.ExecuteSql2(strSQL)
            ' With no matching rows nothing is updated and the method still returns True.
            If OIRda.HasRows = True Then
                While OIRda.Read = True

                    ' These three keys make up the filter string passed to every Refer2 call
                    ' below; the year is read as a Date and turned back into text each time it is
                    ' concatenated.
                    Dim vnen As Date = OIRda.Item("tb1_年度")  '年度
                    Dim vtcd As Decimal = OIRda.Item("tb1_都道府県番号")  '都道府県コード
                    Dim vhcd As Decimal = OIRda.Item("tb1_保険者番号")  '番号

            '７の３欄　該当する医療機関の選択した値の取得
                    Dim chk入院時食事療養費１ As Decimal = Refer2("様式24HF01", "H04101", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "") '様式24上段 入院時食事療養
                    Dim chk入院時食事療養費２ As Decimal = Refer2("様式24HF01", "H04102", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "") '様式24上段 入院時食事療養
                    Dim chk入院時生活療養費１ As Decimal = Refer2("様式24HF01", "H04103", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "") '様式24上段 入院時生活療養
                    Dim chk入院時生活療養費２ As Decimal = Refer2("様式24HF01", "H04104", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "") '様式24上段 入院時生活療養

                    ' The same four flags read from 様式24HF01N; they route the amounts taken from
                    ' 様式24HF04N in the same way.
                    Dim chk入院時食事療養費N１ As Decimal = Refer2("様式24HF01N", "H04101", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "") '様式24上段 入院時食事療養
                    Dim chk入院時食事療養費N２ As Decimal = Refer2("様式24HF01N", "H04102", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "") '様式24上段 入院時食事療養
                    Dim chk入院時生活療養費N１ As Decimal = Refer2("様式24HF01N", "H04103", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "") '様式24上段 入院時生活療養
                    Dim chk入院時生活療養費N２ As Decimal = Refer2("様式24HF01N", "H04104", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "") '様式24上段 入院時生活療養

                    ' IIf is an ordinary function, so both branches are evaluated and Refer2 runs
                    ' even when the flag is not 1; only the chosen value is kept. Example: with
                    ' the flag at 1 and H09301 = 500, kanpo1_7_3 = 500 and kanpo1_7_8 = 0; with
                    ' the flag at 0 the result is the reverse.
                    Dim kanpo1_7_3 As Decimal = IIf(chk入院時食事療養費１ = 1, Refer2("様式24HF04", "H09301", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim kanpo2_7_3 As Decimal = IIf(chk入院時食事療養費２ = 1, Refer2("様式24HF04", "H09302", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stay1_7_3 As Decimal = IIf(chk入院時生活療養費１ = 1, Refer2("様式24HF04", "H09303", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stay2_7_3 As Decimal = IIf(chk入院時生活療養費２ = 1, Refer2("様式24HF04", "H09304", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）

                    Dim kanpoN1_7_3 As Decimal = IIf(chk入院時食事療養費N１ = 1, Refer2("様式24HF04N", "H09301", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim kanpoN2_7_3 As Decimal = IIf(chk入院時食事療養費N２ = 1, Refer2("様式24HF04N", "H09302", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stayN1_7_3 As Decimal = IIf(chk入院時生活療養費N１ = 1, Refer2("様式24HF04N", "H09303", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stayN2_7_3 As Decimal = IIf(chk入院時生活療養費N２ = 1, Refer2("様式24HF04N", "H09304", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）

                    ' An unconditional amount from 様式24HF2 that no flag affects.
                    Dim syo1_8_3 As Decimal = Refer2("様式24HF2", "A346", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")

                    ' Mirror image of the block above: the same H093xx columns are taken here only
                    ' when the flag is not 1, so each amount lands in exactly one of the _7_3 or
                    ' _7_8 sums.
                    Dim kanpo1_7_8 As Decimal = IIf(chk入院時食事療養費１ = 1, 0, Refer2("様式24HF04", "H09301", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim kanpo2_7_8 As Decimal = IIf(chk入院時食事療養費２ = 1, 0, Refer2("様式24HF04", "H09302", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stay1_7_8 As Decimal = IIf(chk入院時生活療養費１ = 1, 0, Refer2("様式24HF04", "H09303", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stay2_7_8 As Decimal = IIf(chk入院時生活療養費２ = 1, 0, Refer2("様式24HF04", "H09304", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）

                    Dim kanpoN1_7_8 As Decimal = IIf(chk入院時食事療養費N１ = 1, 0, Refer2("様式24HF04N", "H09301", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim kanpoN2_7_8 As Decimal = IIf(chk入院時食事療養費N２ = 1, 0, Refer2("様式24HF04N", "H09302", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stayN1_7_8 As Decimal = IIf(chk入院時生活療養費N１ = 1, 0, Refer2("様式24HF04N", "H09303", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stayN2_7_8 As Decimal = IIf(chk入院時生活療養費N２ = 1, 0, Refer2("様式24HF04N", "H09304", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）

                    Dim syo1_8_8 As Decimal = Refer2("様式24HF2", "A406", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")

                    ' The same flag split applied to the H096xx columns, filling the _8_3
                    ' variables.
                    Dim kanpo1_8_3 As Decimal = IIf(chk入院時食事療養費１ = 1, Refer2("様式24HF04", "H09601", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim kanpo2_8_3 As Decimal = IIf(chk入院時食事療養費２ = 1, Refer2("様式24HF04", "H09602", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stay1_8_3 As Decimal = IIf(chk入院時生活療養費１ = 1, Refer2("様式24HF04", "H09603", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stay2_8_3 As Decimal = IIf(chk入院時生活療養費２ = 1, Refer2("様式24HF04", "H09604", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）

                    Dim kanpoN1_8_3 As Decimal = IIf(chk入院時食事療養費N１ = 1, Refer2("様式24HF04N", "H09601", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim kanpoN2_8_3 As Decimal = IIf(chk入院時食事療養費N２ = 1, Refer2("様式24HF04N", "H09602", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stayN1_8_3 As Decimal = IIf(chk入院時生活療養費N１ = 1, Refer2("様式24HF04N", "H09603", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stayN2_8_3 As Decimal = IIf(chk入院時生活療養費N２ = 1, Refer2("様式24HF04N", "H09604", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）

                    Dim syo2_8_3 As Decimal = Refer2("様式24HF2", "A356", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")

                    ' Complement of the H096xx block, filled only when the flag is not 1.
                    Dim kanpo1_8_8 As Decimal = IIf(chk入院時食事療養費１ = 1, 0, Refer2("様式24HF04", "H09601", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim kanpo2_8_8 As Decimal = IIf(chk入院時食事療養費２ = 1, 0, Refer2("様式24HF04", "H09602", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stay1_8_8 As Decimal = IIf(chk入院時生活療養費１ = 1, 0, Refer2("様式24HF04", "H09603", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stay2_8_8 As Decimal = IIf(chk入院時生活療養費２ = 1, 0, Refer2("様式24HF04", "H09604", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）

                    Dim kanpoN1_8_8 As Decimal = IIf(chk入院時食事療養費N１ = 1, 0, Refer2("様式24HF04N", "H09601", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim kanpoN2_8_8 As Decimal = IIf(chk入院時食事療養費N２ = 1, 0, Refer2("様式24HF04N", "H09602", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stayN1_8_8 As Decimal = IIf(chk入院時生活療養費N１ = 1, 0, Refer2("様式24HF04N", "H09603", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim stayN2_8_8 As Decimal = IIf(chk入院時生活療養費N２ = 1, 0, Refer2("様式24HF04N", "H09604", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")) '様式24曲線用紙（非該当のときは０をいれる。）

                    Dim syo3_8_3 As Decimal = Refer2("様式24HF2", "A416", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")

                    ' The H099xx columns have only the flag-is-1 side; when a flag is not 1, the
                    ' amount becomes 0 and is not moved into any other sum.
                    Dim tokurei1_9_3 As Decimal = IIf(chk入院時食事療養費１ = 1, Refer2("様式24HF04", "H09901", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim tokurei2_9_3 As Decimal = IIf(chk入院時食事療養費２ = 1, Refer2("様式24HF04", "H09902", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim seikat1_9_3 As Decimal = IIf(chk入院時生活療養費１ = 1, Refer2("様式24HF04", "H09903", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim seikat2_9_3 As Decimal = IIf(chk入院時生活療養費２ = 1, Refer2("様式24HF04", "H09904", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）

                    Dim tokureiN1_9_3 As Decimal = IIf(chk入院時食事療養費N１ = 1, Refer2("様式24HF04N", "H09901", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim tokureiN2_9_3 As Decimal = IIf(chk入院時食事療養費N２ = 1, Refer2("様式24HF04N", "H09902", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim seikatN1_9_3 As Decimal = IIf(chk入院時生活療養費N１ = 1, Refer2("様式24HF04N", "H09903", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）
                    Dim seikatN2_9_3 As Decimal = IIf(chk入院時生活療養費N２ = 1, Refer2("様式24HF04N", "H09904", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, ""), 0) '様式24曲線用紙（非該当のときは０をいれる。）

                    Dim syo4_9_3 As Decimal = Refer2("様式24HF2", "A366", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")

                    ' Local X04_7 sums the five 様式24HF2 amounts and is used only in the X10
                    ' formula; it is not written to the column of the same name.
                    Dim X04_7 As Decimal = syo1_8_3 + syo1_8_8 + syo2_8_3 + syo3_8_3 + syo4_9_3
                    ' Each local sum adds the four 様式24HF04 and four 様式24HF04N values of one
                    ' group. For example, flagged amounts 100, 200, 0 and 50, with every N flag
                    ' not 1 (so the N terms are 0), give X05_7 = 350.
                    Dim X05_7 As Decimal = kanpo1_7_3 + kanpo2_7_3 + stay1_7_3 + stay2_7_3 + kanpoN1_7_3 + kanpoN2_7_3 + stayN1_7_3 + stayN2_7_3
                    Dim X06_7 As Decimal = kanpo1_7_8 + kanpo2_7_8 + stay1_7_8 + stay2_7_8 + kanpoN1_7_8 + kanpoN2_7_8 + stayN1_7_8 + stayN2_7_8
                    Dim X07_7 As Decimal = kanpo1_8_3 + kanpo2_8_3 + stay1_8_3 + stay2_8_3 + kanpoN1_8_3 + kanpoN2_8_3 + stayN1_8_3 + stayN2_8_3
                    Dim X08_7 As Decimal = kanpo1_8_8 + kanpo2_8_8 + stay1_8_8 + stay2_8_8 + kanpoN1_8_8 + kanpoN2_8_8 + stayN1_8_8 + stayN2_8_8
                    Dim X09_7 As Decimal = tokurei1_9_3 + tokurei2_9_3 + seikat1_9_3 + seikat2_9_3 + tokureiN1_9_3 + tokureiN2_9_3 + seikatN1_9_3 + seikatN2_9_3

                    ' Every value is concatenated straight into the SQL text, so each Refer2 and
                    ' Decimal result must convert to a string the database accepts as a number.
                    UPSQL = "UPDATE 基盤安定表 SET "
                    UPSQL = UPSQL & " X0204 =  " & Refer2("様式24H0", "H022", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")
                    UPSQL = UPSQL & ",X0304 =  " & Refer2("様式24H0", "H041", "年度 = '" & vnen & "' And 都道府県番号 = " & vtcd & " And 保険者番号 = " & vhcd, "")
                    ' Local names run one step behind the column names: column X04_7 gets local
                    ' X05_7, X05_7 gets X06_7, and so on up to X08_7 getting X09_7. Each _8 column
                    ' takes one 様式24HF2 amount; keep this mapping intact when editing.
                    UPSQL = UPSQL & ",X04_7 =  " & X05_7
                    UPSQL = UPSQL & ",X04_8 =  " & syo1_8_3
                    UPSQL = UPSQL & ",X05_7 =  " & X06_7
                    UPSQL = UPSQL & ",X05_8 =  " & syo1_8_8
                    UPSQL = UPSQL & ",X06_7 =  " & X07_7
                    UPSQL = UPSQL & ",X06_8 =  " & syo2_8_3
                    UPSQL = UPSQL & ",X07_7 =  " & X08_7
                    UPSQL = UPSQL & ",X07_8 =  " & syo3_8_3
                    UPSQL = UPSQL & ",X08_7 =  " & X09_7
                    UPSQL = UPSQL & ",X08_8 =  " & syo4_9_3
                    ' Arithmetic binds tighter than & in VB, so the five sums are added before
                    ' concatenation; X09_7 becomes the grand total of the _7 values written above,
                    ' and X09_8 below is likewise the total of the five _8 amounts.
                    UPSQL = UPSQL & ",X09_7 =  " & X05_7 + X06_7 + X07_7 + X08_7 + X09_7
                    UPSQL = UPSQL & ",X09_8 =  " & syo1_8_3 + syo1_8_8 + syo2_8_3 + syo3_8_3 + syo4_9_3
                    ' X10 adds X0904, X0905 and X0906, as read from this row in the original
                    ' SELECT, to the local X04_7, halves the result, rounds it through cm.Round
                    ' and formats it with no decimals. Example: 100 + 50 + 30 + 21 = 201, which
                    ' halves to 100.5 before rounding.
                    UPSQL = UPSQL & ",X10 =  " & String.Format("{0:0}", cm.Round(((OIRda.Item("tb1_X0904") + OIRda.Item("tb1_X0905") + OIRda.Item("tb1_X0906") + X04_7) * 1) / 2, 0, 1))
                    ' Each row is updated on its own by primary key, so if an error occurs partway
                    ' through, rows earlier in the loop have already had their UPDATE issued.
                    UPSQL += " where PKSEQ = " & OIRda.Item("tb1_PKSEQ") & ";"
                    db.ExecuteSql(UPSQL)


                End While
            End If
            flag = True
        Catch ex As Exception
            ' An error from the query, a Refer2 lookup or an UPDATE is rethrown with the method
            ' name prefixed and the original kept as the inner exception, so callers see an
            ' exception rather than a False result.
            Throw New Exception("基安更附4 " & ex.Message, ex)
        Finally
            ' OIRda is still Nothing if ExecuteSql2 failed, which is why it is checked before
            ' disposing.
            If OIRda IsNot Nothing Then
                OIRda.Dispose()
            End If
        End Try
        Return flag
    End Function

End Class
