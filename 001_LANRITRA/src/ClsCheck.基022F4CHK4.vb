' Compares figures from two joined tables, 様式22HF4 (tb1) and 様式22HF42 (tb2), and appends one
' result column per matching row to the shared CHERRW array, counted by OUTCNT. The year,
' prefecture and insurer come from shared globals, and g選択 picks either the single insurer or
' every insurer flagged in 保険者マスタ. For each row, every check writes its item code at slot s, the
' two formatted values at s+84 and s+168, and "○" or "×" at s+252. OUTCNT is not reset here, so
' both functions, and anything else that uses OUTCNT, keep adding columns after those already
' written. Errors are rethrown with the function name prefixed.
Imports System.Data.Odbc

Partial Public Class ClsCheck

    ''' <summary>
    ''' 基022F4CHK4 特定・後期 調査計画等
    ''' </summary>
    ''' <param name="g選択">0:単一保険者 1:複数保険者</param>
    ''' <returns></returns>
    Function 基022F4CHK4(g選択 As Integer) As Boolean
        ' Declared outside the Try so the Finally block can still dispose the reader if the query
        ' or a read fails.
        Dim rs As OdbcDataReader = Nothing 'DBﾃﾞｰﾀｾｯﾄ

        Dim SQL As String
        SQL = ""
        ' Each column is aliased with a tb1_ or tb2_ prefix, and the loop below reads it by that
        ' alias, so renaming an alias here means changing its rs("...") lookup too.
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"

        '1.令和2年度
        SQL = SQL & ", tb1.H09204 As tb1_H09204"   '　人間ドック特定健診希望者数
        SQL = SQL & ", tb1.H09401 As tb1_H09401"   '　人間ドック特定健診対象者数
        SQL = SQL & ", tb1.H09402 As tb1_H09402"   '　人間ドック特定健診一部対象者数
        SQL = SQL & ", tb1.H09403 As tb1_H09403"   '　人間ドック特定健診受診者数
        SQL = SQL & ", tb1.H09404 As tb1_H09404"   '　人間ドック特定健診対象者数・一部＋受診者数
        SQL = SQL & ", tb1.H09501 As tb1_H09501"   '対象者数
        SQL = SQL & ", tb1.H09502 As tb1_H09502"   '　うち用具対策費（①、②、③を除く）
        SQL = SQL & ", tb1.H09503 As tb1_H09503"   '　　（うち自費負担）
        SQL = SQL & ", tb1.H09504 As tb1_H09504"   '受診者数

        '4.令和３年度
        SQL = SQL & ", tb2.H13204 As tb2_H13204"   '　人間ドック特定健診希望者数
        '5.令和元年度
        SQL = SQL & ", tb2.H11204 As tb2_H11204"   '　人間ドック特定健診希望者数　
        '6.平成27年度
        SQL = SQL & ", tb2.H15204 As tb2_H15204"   '　人間ドック特定健診希望者数

        '4.令和３年度
        SQL = SQL & ", tb2.H13401 As tb2_H13401"   '　人間ドック特定健診対象者数
        SQL = SQL & ", tb2.H13402 As tb2_H13402"   '　人間ドック特定健診一部対象者数
        SQL = SQL & ", tb2.H13403 As tb2_H13403"   '　人間ドック特定健診受診者数
        SQL = SQL & ", tb2.H13404 As tb2_H13404"   '　人間ドック特定健診対象者数・一部＋受診者数
        SQL = SQL & ", tb2.H13501 As tb2_H13501"   '対象者数
        ' tb2 also holds the H11 and H15 column sets, and alternate checks below compare these two
        ' against each other rather than against tb1.
        SQL = SQL & ", tb2.H11501 As tb2_H11501"   '対象者数
        SQL = SQL & ", tb2.H15501 As tb2_H15501"   '対象者数
        SQL = SQL & ", tb2.H13502 As tb2_H13502"   '　うち用具対策費（①、②、③を除く）
        SQL = SQL & ", tb2.H11502 As tb2_H11502"   '　うち用具対策費（①、②、③を除く）
        SQL = SQL & ", tb2.H15502 As tb2_H15502"   '　うち用具対策費（①、②、③を除く）
        SQL = SQL & ", tb2.H13503 As tb2_H13503"   '　　（うち自費負担）
        SQL = SQL & ", tb2.H11503 As tb2_H11503"   '　　（うち自費負担）
        SQL = SQL & ", tb2.H15503 As tb2_H15503"   '　　（うち自費負担）
        SQL = SQL & ", tb2.H13504 As tb2_H13504"   '受診者数
        SQL = SQL & ", tb2.H11504 As tb2_H11504"   '受診者数
        SQL = SQL & ", tb2.H15504 As tb2_H15504"   '受診者数

        ' The inner join on year, prefecture and insurer number means an insurer produces a row
        ' only when it exists in both tables.
        SQL = SQL & " FROM 様式22HF4 As tb1 "
        SQL = SQL & " INNER JOIN 様式22HF42 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' g選択 goes into the SQL as a literal, so only one branch can be true. For example, 0 gives
        ' "(0=0 AND tb1.保険者番号=N) OR (0=1 AND ...)", which selects just insurer N, while 1 keeps
        ' every insurer whose 保険者マスタ SEL is 1. Any other value matches no row. The year is quoted
        ' as text, and the prefecture and insurer numbers go in unquoted.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基022F4CHK4 = False

        ' Any failure from here on, including a conversion error inside the loop, reaches the
        ' Catch below.
        Try
            'SQL教材の取得
            rs = dbj.ExecuteSql2(SQL)

            ' With no rows, nothing is appended and OUTCNT stays unchanged, but the function still
            ' returns True.
            If rs.HasRows Then
                Do While rs.Read
                    ' This assignment converts the year value to Date, so a value that cannot
                    ' convert raises an exception, which is rewrapped below.
                    Dim T1年度 As Date = rs("tb1_年度")

                    '「該当レコードあり」
                    OUTCNT += 1
                    ' ReDim Preserve can only grow the last dimension, so each new row becomes a
                    ' new column OUTCNT while the 0 to 400 slot range stays fixed.
                    ReDim Preserve CHERRW(400, OUTCNT)

                    CHERRW(dc.年度, OUTCNT) = rs("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = rs("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = rs("tb1_保険者番号")
                    ' Every column from both functions is tagged with pattern 11 and the same form
                    ' name.
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 11
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その4)"

                    ' Slot layout example: code at 7, tb1 value at 91 (7+84), tb2 value at 175
                    ' (7+168), verdict at 259 (7+252). The other checks follow the same offsets.
                    CHERRW(7, OUTCNT) = "K1F4153"
                    ' Val turns the field into a number, and "#,0" groups thousands with no
                    ' decimals, so 12345 is shown as "12,345".
                    CHERRW(91, OUTCNT) = Val(rs("tb1_H09204")).ToString("#,0")
                    CHERRW(175, OUTCNT) = Val(rs("tb2_H13204")).ToString("#,0")
                    ' The verdict compares the raw field values, not the formatted strings. For
                    ' example, 120 against 100 gives "○" and 90 against 100 gives "×", with equal
                    ' values counting as "○".
                    CHERRW(259, OUTCNT) = If(rs("tb1_H09204") >= rs("tb2_H13204"), "○", "×")

                    ' Unlike the pair above, this check compares two tb2 columns (H11 against H15)
                    ' instead of tb1 against tb2.
                    CHERRW(8, OUTCNT) = "K1F4154"
                    CHERRW(92, OUTCNT) = Val(rs("tb2_H11204")).ToString("#,0")
                    CHERRW(176, OUTCNT) = Val(rs("tb2_H15204")).ToString("#,0")
                    CHERRW(260, OUTCNT) = If(rs("tb2_H11204") >= rs("tb2_H15204"), "○", "×")

                    CHERRW(23, OUTCNT) = "K1F4169"
                    CHERRW(107, OUTCNT) = Val(rs("tb1_H09401")).ToString("#,0")
                    CHERRW(191, OUTCNT) = Val(rs("tb2_H13401")).ToString("#,0")
                    CHERRW(275, OUTCNT) = If(rs("tb1_H09401") >= rs("tb2_H13401"), "○", "×")

                    CHERRW(25, OUTCNT) = "K1F4171"
                    CHERRW(109, OUTCNT) = Val(rs("tb1_H09402")).ToString("#,0")
                    CHERRW(193, OUTCNT) = Val(rs("tb2_H13402")).ToString("#,0")
                    CHERRW(277, OUTCNT) = If(rs("tb1_H09402") >= rs("tb2_H13402"), "○", "×")

                    CHERRW(27, OUTCNT) = "K1F4173"
                    CHERRW(111, OUTCNT) = Val(rs("tb1_H09403")).ToString("#,0")
                    CHERRW(195, OUTCNT) = Val(rs("tb2_H13403")).ToString("#,0")
                    CHERRW(279, OUTCNT) = If(rs("tb1_H09403") >= rs("tb2_H13403"), "○", "×")

                    CHERRW(29, OUTCNT) = "K1F4175"
                    CHERRW(113, OUTCNT) = Val(rs("tb1_H09404")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(rs("tb2_H13404")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(rs("tb1_H09404") >= rs("tb2_H13404"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F4183"
                    CHERRW(121, OUTCNT) = Val(rs("tb1_H09501")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(rs("tb2_H13501")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(rs("tb1_H09501") >= rs("tb2_H13501"), "○", "×")

                    ' From here on, checks alternate: an odd-coded item compares tb1 H09 with tb2
                    ' H13, and the next code compares tb2 H11 with H15.
                    CHERRW(38, OUTCNT) = "K1F4184"
                    CHERRW(122, OUTCNT) = Val(rs("tb2_H11501")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(rs("tb2_H15501")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(rs("tb2_H11501") >= rs("tb2_H15501"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F4187"
                    CHERRW(125, OUTCNT) = Val(rs("tb1_H09502")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(rs("tb2_H13502")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(rs("tb1_H09502") >= rs("tb2_H13502"), "○", "×")

                    CHERRW(42, OUTCNT) = "K1F4188"
                    CHERRW(126, OUTCNT) = Val(rs("tb2_H11502")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(rs("tb2_H15502")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(rs("tb2_H11502") >= rs("tb2_H15502"), "○", "×")

                    CHERRW(45, OUTCNT) = "K1F4191"
                    CHERRW(129, OUTCNT) = Val(rs("tb1_H09503")).ToString("#,0")
                    CHERRW(213, OUTCNT) = Val(rs("tb2_H13503")).ToString("#,0")
                    CHERRW(297, OUTCNT) = If(rs("tb1_H09503") >= rs("tb2_H13503"), "○", "×")

                    CHERRW(46, OUTCNT) = "K1F4192"
                    CHERRW(130, OUTCNT) = Val(rs("tb2_H11503")).ToString("#,0")
                    CHERRW(214, OUTCNT) = Val(rs("tb2_H15503")).ToString("#,0")
                    CHERRW(298, OUTCNT) = If(rs("tb2_H11503") >= rs("tb2_H15503"), "○", "×")

                    CHERRW(49, OUTCNT) = "K1F4195"
                    CHERRW(133, OUTCNT) = Val(rs("tb1_H09504")).ToString("#,0")
                    CHERRW(217, OUTCNT) = Val(rs("tb2_H13504")).ToString("#,0")
                    CHERRW(301, OUTCNT) = If(rs("tb1_H09504") >= rs("tb2_H13504"), "○", "×")

                    CHERRW(50, OUTCNT) = "K1F4196"
                    CHERRW(134, OUTCNT) = Val(rs("tb2_H11504")).ToString("#,0")
                    CHERRW(218, OUTCNT) = Val(rs("tb2_H15504")).ToString("#,0")
                    CHERRW(302, OUTCNT) = If(rs("tb2_H11504") >= rs("tb2_H15504"), "○", "×")

                    '-------------------------

                Loop
            End If

            ' Setting rs to Nothing after disposing stops the Finally block from disposing it a
            ' second time on the normal path.
            rs.Dispose()
            rs = Nothing

        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is prefixed with
            ' the function name so the failing check can be identified.
            Throw New Exception("基022F4CHK4 " & ex.Message, ex)

        Finally
            ' This runs only when an exception left the reader open.
            If rs IsNot Nothing Then
                rs.Dispose()
            End If
        End Try

        ' True is returned whenever no exception occurs, whether or not any rows were found.
        Return True

    End Function

    ''' <summary>
    ''' 基022F4CHK5 後期 再掲 用具対策の補助
    ''' </summary>
    ''' <param name="g選択">0:単一保険者 1:複数保険者</param>
    ''' <returns></returns>
    Function 基022F4CHK5(g選択 As Integer) As Boolean
        ' Same pattern as 基022F4CHK4, but it reads the H097xx and H098xx groups and writes its own
        ' set of slots.
        Dim rs As OdbcDataReader = Nothing
        Dim SQL As String

        SQL = ""
        SQL = "SELECT "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ", tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ", tb1.保険者番号 As tb1_保険者番号"

        SQL = SQL & ", tb1.H09701 As tb1_H09701"   '　　Ⅰ掲
        SQL = SQL & ", tb1.H09702 As tb1_H09702"   '　　Ⅱ掲
        SQL = SQL & ", tb1.H09703 As tb1_H09703"   '　　Ⅲ掲
        SQL = SQL & ", tb1.H09704 As tb1_H09704"   '　自己負担額（①、②、③を除く）
        SQL = SQL & ", tb1.H09801 As tb1_H09801"   '　　　　　Ⅰ掲
        SQL = SQL & ", tb1.H09802 As tb1_H09802"   '　　　　　Ⅱ掲
        SQL = SQL & ", tb1.H09803 As tb1_H09803"   '　　　　　Ⅲ掲
        SQL = SQL & ", tb1.H09804 As tb1_H09804"   '　自己負担額（①、②、③を除く）

        '4.令和３年度
        SQL = SQL & ", tb2.H13701 As tb2_H13701"   '　　Ⅰ掲"
        SQL = SQL & ", tb2.H13702 As tb2_H13702"   '　　Ⅱ掲"
        SQL = SQL & ", tb2.H13703 As tb2_H13703"   '　　Ⅲ掲"
        SQL = SQL & ", tb2.H13704 As tb2_H13704"   '　自己負担額（①、②、③を除く）"
        SQL = SQL & ", tb2.H13801 As tb2_H13801"   '　　　　　Ⅰ掲"
        '5.令和元年度
        SQL = SQL & ", tb2.H11801 As tb2_H11801"   '　　　　　Ⅰ掲"
        '6.平成27年度
        SQL = SQL & ", tb2.H15801 As tb2_H15801"   '　　　　　Ⅰ掲"
        '4.令和３年度
        SQL = SQL & ", tb2.H13802 As tb2_H13802"   '　　　　　Ⅱ掲"
        '5.令和元年度
        SQL = SQL & ", tb2.H11802 As tb2_H11802"   '　　　　　Ⅱ掲"
        '6.平成27年度
        SQL = SQL & ", tb2.H15802 As tb2_H15802"   '　　　　　Ⅱ掲"
        '4.令和３年度
        SQL = SQL & ", tb2.H13803 As tb2_H13803"   '　　　　　Ⅲ掲"
        '5.令和元年度
        SQL = SQL & ", tb2.H11803 As tb2_H11803"   '　　　　　Ⅲ掲"
        '6.平成27年度
        SQL = SQL & ", tb2.H15803 As tb2_H15803"   '　　　　　Ⅲ掲"
        '4.令和３年度
        SQL = SQL & ", tb2.H13804 As tb2_H13804"   '　自己負担額（①、②、③を除く）"
        '5.令和元年度
        SQL = SQL & ", tb2.H11804 As tb2_H11804"   '　自己負担額（①、②、③を除く）"
        '6.平成27年度
        SQL = SQL & ", tb2.H15804 As tb2_H15804"   '　自己負担額（①、②、③を除く）"

        ' The join and filter are identical to 基022F4CHK4, so both functions examine the same set
        ' of insurers.
        SQL = SQL & " FROM 様式22HF4 As tb1 "
        SQL = SQL & " INNER JOIN 様式22HF42 As tb2 On tb1.年度 =  tb2.年度 AND tb1.都道府県番号 =  tb2.都道府県番号 AND tb1.保険者番号 =  tb2.保険者番号"
        ' As above, g選択 0 limits the result to insurer gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, and 1 keeps those with SEL=1
        ' in 保険者マスタ.
        SQL = SQL & " where tb1.年度='" & gﾈﾝﾄﾞ & "' AND tb1.都道府県番号=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & " AND ((" & g選択 & "=0 AND tb1.保険者番号=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString & ") OR (" & g選択 & "=1 AND (select SEL from 保険者マスタ where TCD=tb1.都道府県番号 AND HCD=tb1.保険者番号)=1)) "

        基022F4CHK5 = False

        Try
            'SQL教材の取得
            rs = dbj.ExecuteSql2(SQL)

            If rs.HasRows Then
                Do While rs.Read
                    Dim T1年度 As Date = rs("tb1_年度")

                    '「該当レコードあり」
                    OUTCNT += 1
                    ' Slots 29, 37, 38, 41 and 42 are also used by 基022F4CHK4, but each function's
                    ' rows land in their own OUTCNT columns, so neither overwrites the other.
                    ReDim Preserve CHERRW(400, OUTCNT)
                    CHERRW(dc.年度, OUTCNT) = rs("tb1_年度")
                    CHERRW(dc.都道府県番号, OUTCNT) = rs("tb1_都道府県番号")
                    CHERRW(dc.保険者番号, OUTCNT) = rs("tb1_保険者番号")
                    CHERRW(dc.ﾊﾟﾀｰﾝ番号, OUTCNT) = 11
                    CHERRW(dc.様式名, OUTCNT) = "様式2-2附表(その4)"

                    ' The same offsets apply: code 15, values at 99 and 183, verdict at 267.
                    CHERRW(15, OUTCNT) = "K1F4211"
                    CHERRW(99, OUTCNT) = Val(rs("tb1_H09701")).ToString("#,0")
                    CHERRW(183, OUTCNT) = Val(rs("tb2_H13701")).ToString("#,0")
                    ' The verdict is "○" when the tb1 figure is at least the tb2 H13 figure, so 0
                    ' against 0 gives "○".
                    CHERRW(267, OUTCNT) = If(rs("tb1_H09701") >= rs("tb2_H13701"), "○", "×")

                    CHERRW(17, OUTCNT) = "K1F4213"
                    CHERRW(101, OUTCNT) = Val(rs("tb1_H09702")).ToString("#,0")
                    CHERRW(185, OUTCNT) = Val(rs("tb2_H13702")).ToString("#,0")
                    CHERRW(269, OUTCNT) = If(rs("tb1_H09702") >= rs("tb2_H13702"), "○", "×")

                    CHERRW(19, OUTCNT) = "K1F4215"
                    CHERRW(103, OUTCNT) = Val(rs("tb1_H09703")).ToString("#,0")
                    CHERRW(187, OUTCNT) = Val(rs("tb2_H13703")).ToString("#,0")
                    CHERRW(271, OUTCNT) = If(rs("tb1_H09703") >= rs("tb2_H13703"), "○", "×")

                    CHERRW(21, OUTCNT) = "K1F4217"
                    CHERRW(105, OUTCNT) = Val(rs("tb1_H09704")).ToString("#,0")
                    CHERRW(189, OUTCNT) = Val(rs("tb2_H13704")).ToString("#,0")
                    CHERRW(273, OUTCNT) = If(rs("tb1_H09704") >= rs("tb2_H13704"), "○", "×")

                    ' The 08xx items use slots 29 to 42, leaving gaps in between that this
                    ' function does not write.
                    CHERRW(29, OUTCNT) = "K1F4225"
                    CHERRW(113, OUTCNT) = Val(rs("tb1_H09801")).ToString("#,0")
                    CHERRW(197, OUTCNT) = Val(rs("tb2_H13801")).ToString("#,0")
                    CHERRW(281, OUTCNT) = If(rs("tb1_H09801") >= rs("tb2_H13801"), "○", "×")

                    ' These checks compare H11 with H15 within tb2, following the same alternating
                    ' pattern as 基022F4CHK4.
                    CHERRW(30, OUTCNT) = "K1F4226"
                    CHERRW(114, OUTCNT) = Val(rs("tb2_H11801")).ToString("#,0")
                    CHERRW(198, OUTCNT) = Val(rs("tb2_H15801")).ToString("#,0")
                    CHERRW(282, OUTCNT) = If(rs("tb2_H11801") >= rs("tb2_H15801"), "○", "×")

                    CHERRW(33, OUTCNT) = "K1F4229"
                    CHERRW(117, OUTCNT) = Val(rs("tb1_H09802")).ToString("#,0")
                    CHERRW(201, OUTCNT) = Val(rs("tb2_H13802")).ToString("#,0")
                    CHERRW(285, OUTCNT) = If(rs("tb1_H09802") >= rs("tb2_H13802"), "○", "×")

                    CHERRW(34, OUTCNT) = "K1F4230"
                    CHERRW(118, OUTCNT) = Val(rs("tb2_H11802")).ToString("#,0")
                    CHERRW(202, OUTCNT) = Val(rs("tb2_H15802")).ToString("#,0")
                    CHERRW(286, OUTCNT) = If(rs("tb2_H11802") >= rs("tb2_H15802"), "○", "×")

                    CHERRW(37, OUTCNT) = "K1F4233"
                    CHERRW(121, OUTCNT) = Val(rs("tb1_H09803")).ToString("#,0")
                    CHERRW(205, OUTCNT) = Val(rs("tb2_H13803")).ToString("#,0")
                    CHERRW(289, OUTCNT) = If(rs("tb1_H09803") >= rs("tb2_H13803"), "○", "×")

                    CHERRW(38, OUTCNT) = "K1F4234"
                    CHERRW(122, OUTCNT) = Val(rs("tb2_H11803")).ToString("#,0")
                    CHERRW(206, OUTCNT) = Val(rs("tb2_H15803")).ToString("#,0")
                    CHERRW(290, OUTCNT) = If(rs("tb2_H11803") >= rs("tb2_H15803"), "○", "×")

                    CHERRW(41, OUTCNT) = "K1F4237"
                    CHERRW(125, OUTCNT) = Val(rs("tb1_H09804")).ToString("#,0")
                    CHERRW(209, OUTCNT) = Val(rs("tb2_H13804")).ToString("#,0")
                    CHERRW(293, OUTCNT) = If(rs("tb1_H09804") >= rs("tb2_H13804"), "○", "×")

                    CHERRW(42, OUTCNT) = "K1F4238"
                    CHERRW(126, OUTCNT) = Val(rs("tb2_H11804")).ToString("#,0")
                    CHERRW(210, OUTCNT) = Val(rs("tb2_H15804")).ToString("#,0")
                    CHERRW(294, OUTCNT) = If(rs("tb2_H11804") >= rs("tb2_H15804"), "○", "×")

                Loop
            End If

            ' Disposing and clearing rs here means the Finally block only cleans up after an
            ' exception.
            rs.Dispose()
            rs = Nothing

        Catch ex As Exception
            ' The function name goes into the message so failures from the two checks can be told
            ' apart.
            Throw New Exception("基022F4CHK5 " & ex.Message, ex)

        Finally
            If rs IsNot Nothing Then
                rs.Dispose()
            End If
        End Try

        ' The False assigned earlier is overridden here, so the result is True whenever the query
        ' and the loop complete.
        Return True

    End Function

End Class
