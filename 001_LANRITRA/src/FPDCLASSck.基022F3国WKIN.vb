Partial Public Class FPDCLASSck

    '2810 ' 【22-H3国】から_マスタへ
    'テキストファイルをワークテーブルへ(CSV想定)  (旧名―基022F3国WKIN 旧番号---203)
    Public Function 基022F3国WKIN(ByVal gFILE As String) As Boolean
        ' ret stays False unless at least one record is read, so a missing file and an empty file
        ' both return False.
        Dim ret As Boolean = False
        ' The parser is declared outside the Try so the Finally block can close it. It is still
        ' Nothing when the file is missing, and Close is then skipped.
        Dim objReader As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            'ファイル存在チェック
            If System.IO.File.Exists(gFILE) = False Then
                ' A missing file returns before the table is touched, so rows from earlier loads
                ' stay as they were.
                Return False
            End If

            'CSVファイルOPEN
            Dim r As Integer = -1
            ' COL is the index of the first new row, and r counts records from -1, so record r is
            ' written to row r + COL.
            Dim COL As Integer = 0
            ' Code page 932 is the Japanese Shift_JIS encoding.
            objReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(
                  gFILE, System.Text.Encoding.GetEncoding(932))
            ' In delimited mode the parser splits only on commas outside double quotes, so a
            ' quoted "1,234" arrives as one field.
            objReader.TextFieldType = FileIO.FieldType.Delimited  '区切り文字形式を指定
            objReader.SetDelimiters(",")  '区切り文字を指定

            If 様式22HF3WK Is Nothing Then
                ReDim 様式22HF3WK(300, 0)
                COL = 0
            Else
                ' An empty row is added and writing starts there, so this file's records follow
                ' the rows already held. For example, a table with 3 rows grows to 4 and COL
                ' becomes 3, so the first record lands at index 3.
                ReDim Preserve 様式22HF3WK(300, 様式22HF3WK.GetLength(1))
                COL = 様式22HF3WK.GetLength(1) - 1
            End If

            ' Every record becomes a row, a heading line included.
            Do Until objReader.EndOfData          'ファイル終端まで繰り返す
                Dim RES() As String = objReader.ReadFields
                Dim WK() As String = Nothing
                ' WK has 501 elements, but only 0 to 499 are filled. Fields past 499 are dropped,
                ' and fields a short record lacks read as "" rather than failing on the index.
                ReDim WK(500)
                For i As Integer = 0 To 499
                    ' Commas, single quotes and semicolons are removed, so a field "1,234" is kept
                    ' as 1234.
                    If i <= RES.Length - 1 Then WK(i) = RES(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    If i > RES.Length - 1 Then WK(i) = ""
                Next
                r = r + 1
                ' Rows sit in the second dimension because ReDim Preserve can resize only the last
                ' one. The first record reuses the row added before the loop, and each later
                ' record adds one.
                If r > 0 Then ReDim Preserve 様式22HF3WK(300, 様式22HF3WK.GetLength(1))

                ' All slots 0 to 300 start as "", so slot 0 is never Nothing and 基022F3国入 does not
                ' stop at this row, and slot 3 is "" for 基022F3国WK_DIV to fill. Fields come in
                ' four blocks of 17, starting at 3, 20, 37 and 54. Each block's first two fields
                ' go to slots 4 to 7 and 13 to 16, and its next seven go to month slots. Field 57,
                ' for example, goes to slot 88, which is the second month of block four.
                For i As Integer = 0 To 様式22HF3WK.GetLength(0) - 1 : 様式22HF3WK(i, r + COL) = "" : Next

                様式22HF3WK(1, r + COL) = WK(1).TrimEnd(vbNullChar).Replace("""", "") '都道府県番号
                様式22HF3WK(2, r + COL) = WK(2).TrimEnd(vbNullChar).Replace("""", "") '保険者番号
                様式22HF3WK(4, r + COL) = WK(3).TrimEnd(vbNullChar).Replace("""", "") '項目名_T

                様式22HF3WK(13, r + COL) = WK(4).TrimEnd(vbNullChar).Replace("""", "") '保険者名
                様式22HF3WK(76, r + COL) = WK(5).TrimEnd(vbNullChar).Replace("""", "") '諸給与_T(１月目)
                様式22HF3WK(85, r + COL) = WK(6).TrimEnd(vbNullChar).Replace("""", "") '諸給与_T(２月目)
                様式22HF3WK(94, r + COL) = WK(7).TrimEnd(vbNullChar).Replace("""", "") '諸給与_T(３月目)
                様式22HF3WK(103, r + COL) = WK(8).TrimEnd(vbNullChar).Replace("""", "") '諸給与_T(４月目)
                様式22HF3WK(166, r + COL) = WK(9).TrimEnd(vbNullChar).Replace("""", "") '諸給与_T(５月目)
                様式22HF3WK(175, r + COL) = WK(10).TrimEnd(vbNullChar).Replace("""", "") '諸給与_T(６月目)
                様式22HF3WK(184, r + COL) = WK(11).TrimEnd(vbNullChar).Replace("""", "") '諸給与_T(７月目)
                様式22HF3WK(5, r + COL) = WK(20).TrimEnd(vbNullChar).Replace("""", "") '項目名_U
                様式22HF3WK(14, r + COL) = WK(21).TrimEnd(vbNullChar).Replace("""", "") '被保険者数
                様式22HF3WK(77, r + COL) = WK(22).TrimEnd(vbNullChar).Replace("""", "") '諸給与_U(１月目)
                様式22HF3WK(86, r + COL) = WK(23).TrimEnd(vbNullChar).Replace("""", "") '諸給与_U(２月目)
                様式22HF3WK(95, r + COL) = WK(24).TrimEnd(vbNullChar).Replace("""", "") '諸給与_U(３月目)
                様式22HF3WK(104, r + COL) = WK(25).TrimEnd(vbNullChar).Replace("""", "") '諸給与_U(４月目)
                様式22HF3WK(167, r + COL) = WK(26).TrimEnd(vbNullChar).Replace("""", "") '諸給与_U(５月目)
                様式22HF3WK(176, r + COL) = WK(27).TrimEnd(vbNullChar).Replace("""", "") '諸給与_U(６月目)
                様式22HF3WK(185, r + COL) = WK(28).TrimEnd(vbNullChar).Replace("""", "") '諸給与_U(７月目)
                様式22HF3WK(6, r + COL) = WK(37).TrimEnd(vbNullChar).Replace("""", "") '項目名_V
                様式22HF3WK(15, r + COL) = WK(38).TrimEnd(vbNullChar).Replace("""", "") '在籍者数
                様式22HF3WK(78, r + COL) = WK(39).TrimEnd(vbNullChar).Replace("""", "") '諸給与_V(１月目)
                様式22HF3WK(87, r + COL) = WK(40).TrimEnd(vbNullChar).Replace("""", "") '諸給与_V(２月目)
                様式22HF3WK(96, r + COL) = WK(41).TrimEnd(vbNullChar).Replace("""", "") '諸給与_V(３月目)
                様式22HF3WK(105, r + COL) = WK(42).TrimEnd(vbNullChar).Replace("""", "") '諸給与_V(４月目)
                様式22HF3WK(168, r + COL) = WK(43).TrimEnd(vbNullChar).Replace("""", "") '諸給与_V(５月目)
                様式22HF3WK(177, r + COL) = WK(44).TrimEnd(vbNullChar).Replace("""", "") '諸給与_V(６月目)
                様式22HF3WK(186, r + COL) = WK(45).TrimEnd(vbNullChar).Replace("""", "") '諸給与_V(７月目)
                様式22HF3WK(7, r + COL) = WK(54).TrimEnd(vbNullChar).Replace("""", "") '項目名_W
                様式22HF3WK(16, r + COL) = WK(55).TrimEnd(vbNullChar).Replace("""", "") '組合員数
                様式22HF3WK(79, r + COL) = WK(56).TrimEnd(vbNullChar).Replace("""", "") '諸給与_W(１月目)
                様式22HF3WK(88, r + COL) = WK(57).TrimEnd(vbNullChar).Replace("""", "") '諸給与_W(２月目)
                様式22HF3WK(97, r + COL) = WK(58).TrimEnd(vbNullChar).Replace("""", "") '諸給与_W(３月目)
                様式22HF3WK(106, r + COL) = WK(59).TrimEnd(vbNullChar).Replace("""", "") '諸給与_W(４月目)
                様式22HF3WK(169, r + COL) = WK(60).TrimEnd(vbNullChar).Replace("""", "") '諸給与_W(５月目)
                様式22HF3WK(178, r + COL) = WK(61).TrimEnd(vbNullChar).Replace("""", "") '諸給与_W(６月目)
                様式22HF3WK(187, r + COL) = WK(62).TrimEnd(vbNullChar).Replace("""", "") '諸給与_W(７月目)
            Loop
            ' With no records, the row added before the loop is given back. A table that was
            ' already held returns to its old length, and a new one is left with no rows.
            If r < 0 Then ReDim Preserve 様式22HF3WK(300, COL - 1)
            objReader.Close()       'CSVファイルCLOSE
            ' The result is True only when at least one record was read.
            If r >= 0 Then ret = True
        Catch ex As Exception
            ' The method name is put in front of the message, and the original error is kept as
            ' the inner exception.
            Throw New Exception("基022F3国WKIN " & ex.Message, ex)
        Finally
            ' This runs on every exit, the early return and a thrown error included, so the file
            ' is released.
            If objReader IsNot Nothing Then objReader.Close()
        End Try
        Return ret
    End Function


    '2810 ' 【22-H3国】から_マスタへ
    '該当年度・自治体存在時入力可(旧名―基022F3国入 旧番号---203)
    Public Function 基022F3国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        ' ret becomes True once the loop finishes, whether or not any row was written.
        Dim ret As Boolean = False
        Try
            ' When no file was ever loaded, the method returns False and runs no statement.
            If 様式22HF3WK Is Nothing Then Return False

            'ワークへ設定されたコード存在で市町村21-H1合計マスタ入力
            Dim UPDATE_SQL As String = ""
            For i As Integer = 0 To 様式22HF3WK.GetLength(1) - 1
                ' The loop stops at the first row whose slot 0 is Nothing or whose slot 1 is
                ' empty, and rows after that gap are not written.
                If 様式22HF3WK(0, i) Is Nothing Then Exit For
                If 様式22HF3WK(1, i) = "" Then Exit For

                Dim cnt As Integer = 0

                ' And evaluates both sides on every row. A row is written only when ワーク参照2 returns
                ' 1 and slot 3 equals 1 as a number, so "1" and "01" both match. pﾈﾝﾄﾞ is parsed
                ' in the current culture and passed as yyyyMMdd. TCD and HCD go through Val, so
                ' "013" becomes 13. Slot 3 is expected to be filled by 基022F3国WK_DIV before this
                ' call.
                If ワーク参照2("CONTL", "SEL",
                    "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" &
                    " AND TCD=" & Val(様式22HF3WK(1, i)) &
                    " AND HCD=" & Val(様式22HF3WK(2, i)), 0) = 1 And 様式22HF3WK(3, i) = 1 Then '01は新規'02は更新
                    Dim sp As String = ""
                    ' sp is empty only before the first SET item, so the list gets no leading
                    ' comma.
                    sp = "" : UPDATE_SQL = ""
                    UPDATE_SQL += "UPDATE 様式22HF3"
                    UPDATE_SQL += "   SET "
                    ' Text slots 4 to 12 go into quotes as they stand. In rows loaded by
                    ' 基022F3国WKIN only slots 4 to 7 are filled, so H01005 to H01009 receive ''.
                    UPDATE_SQL += sp & "H01001 = '" & 様式22HF3WK(4, i) & "'" '項目名_Ta
                    sp = "," : UPDATE_SQL += sp & "H01002 = '" & 様式22HF3WK(5, i) & "'" '項目名_Ua
                    sp = "," : UPDATE_SQL += sp & "H01003 = '" & 様式22HF3WK(6, i) & "'" '項目名_Va
                    sp = "," : UPDATE_SQL += sp & "H01004 = '" & 様式22HF3WK(7, i) & "'" '項目名_Wa
                    sp = "," : UPDATE_SQL += sp & "H01005 = '" & 様式22HF3WK(8, i) & "'" '項目名_Xa
                    sp = "," : UPDATE_SQL += sp & "H01006 = '" & 様式22HF3WK(9, i) & "'" '項目名_Ya
                    sp = "," : UPDATE_SQL += sp & "H01007 = '" & 様式22HF3WK(10, i) & "'" '項目名_Za
                    sp = "," : UPDATE_SQL += sp & "H01008 = '" & 様式22HF3WK(11, i) & "'" '項目名_AA
                    sp = "," : UPDATE_SQL += sp & "H01009 = '" & 様式22HF3WK(12, i) & "'" '項目名_AB
                    ' Val reads leading digits only, so "" gives 0 and " 7x" gives 7. Slots 17 to
                    ' 21 are never filled by 基022F3国WKIN, so H07105 to H07109 get 0.
                    sp = "," : UPDATE_SQL += sp & "H07101 = " & Val(様式22HF3WK(13, i)) '保険者名
                    sp = "," : UPDATE_SQL += sp & "H07102 = " & Val(様式22HF3WK(14, i)) '被保険者数
                    sp = "," : UPDATE_SQL += sp & "H07103 = " & Val(様式22HF3WK(15, i)) '在籍者数
                    sp = "," : UPDATE_SQL += sp & "H07104 = " & Val(様式22HF3WK(16, i)) '組合員数
                    sp = "," : UPDATE_SQL += sp & "H07105 = " & Val(様式22HF3WK(17, i))
                    sp = "," : UPDATE_SQL += sp & "H07106 = " & Val(様式22HF3WK(18, i))
                    sp = "," : UPDATE_SQL += sp & "H07107 = " & Val(様式22HF3WK(19, i))
                    sp = "," : UPDATE_SQL += sp & "H07108 = " & Val(様式22HF3WK(20, i))
                    sp = "," : UPDATE_SQL += sp & "H07109 = " & Val(様式22HF3WK(21, i))
                    ' Each month group takes nine slots, with slot = 13 + 9 × (group − 71) + (item
                    ' − 1). H09001, for example, comes from 13 + 9 × 19 = 184. Items 5 to 9 of
                    ' every group read slots that 基022F3国WKIN leaves "", so they are written as 0.
                    sp = "," : UPDATE_SQL += sp & "H07801 = " & Val(様式22HF3WK(76, i)) '諸給与_T(１月目)
                    sp = "," : UPDATE_SQL += sp & "H07802 = " & Val(様式22HF3WK(77, i)) '諸給与_U(１月目)
                    sp = "," : UPDATE_SQL += sp & "H07803 = " & Val(様式22HF3WK(78, i)) '諸給与_V(１月目)
                    sp = "," : UPDATE_SQL += sp & "H07804 = " & Val(様式22HF3WK(79, i)) '諸給与_W(１月目)
                    sp = "," : UPDATE_SQL += sp & "H07805 = " & Val(様式22HF3WK(80, i))
                    sp = "," : UPDATE_SQL += sp & "H07806 = " & Val(様式22HF3WK(81, i))
                    sp = "," : UPDATE_SQL += sp & "H07807 = " & Val(様式22HF3WK(82, i))
                    sp = "," : UPDATE_SQL += sp & "H07808 = " & Val(様式22HF3WK(83, i))
                    sp = "," : UPDATE_SQL += sp & "H07809 = " & Val(様式22HF3WK(84, i))
                    sp = "," : UPDATE_SQL += sp & "H07901 = " & Val(様式22HF3WK(85, i)) '諸給与_T(２月目)
                    sp = "," : UPDATE_SQL += sp & "H07902 = " & Val(様式22HF3WK(86, i)) '諸給与_U(２月目)
                    sp = "," : UPDATE_SQL += sp & "H07903 = " & Val(様式22HF3WK(87, i)) '諸給与_V(２月目)
                    sp = "," : UPDATE_SQL += sp & "H07904 = " & Val(様式22HF3WK(88, i)) '諸給与_W(２月目)
                    sp = "," : UPDATE_SQL += sp & "H07905 = " & Val(様式22HF3WK(89, i))
                    sp = "," : UPDATE_SQL += sp & "H07906 = " & Val(様式22HF3WK(90, i))
                    sp = "," : UPDATE_SQL += sp & "H07907 = " & Val(様式22HF3WK(91, i))
                    sp = "," : UPDATE_SQL += sp & "H07908 = " & Val(様式22HF3WK(92, i))
                    sp = "," : UPDATE_SQL += sp & "H07909 = " & Val(様式22HF3WK(93, i))
                    sp = "," : UPDATE_SQL += sp & "H08001 = " & Val(様式22HF3WK(94, i)) '諸給与_T(３月目)
                    sp = "," : UPDATE_SQL += sp & "H08002 = " & Val(様式22HF3WK(95, i)) '諸給与_U(３月目)
                    sp = "," : UPDATE_SQL += sp & "H08003 = " & Val(様式22HF3WK(96, i)) '諸給与_V(３月目)
                    sp = "," : UPDATE_SQL += sp & "H08004 = " & Val(様式22HF3WK(97, i)) '諸給与_W(３月目)
                    sp = "," : UPDATE_SQL += sp & "H08005 = " & Val(様式22HF3WK(98, i))
                    sp = "," : UPDATE_SQL += sp & "H08006 = " & Val(様式22HF3WK(99, i))
                    sp = "," : UPDATE_SQL += sp & "H08007 = " & Val(様式22HF3WK(100, i))
                    sp = "," : UPDATE_SQL += sp & "H08008 = " & Val(様式22HF3WK(101, i))
                    sp = "," : UPDATE_SQL += sp & "H08009 = " & Val(様式22HF3WK(102, i))
                    sp = "," : UPDATE_SQL += sp & "H08101 = " & Val(様式22HF3WK(103, i)) '諸給与_T(４月目)
                    sp = "," : UPDATE_SQL += sp & "H08102 = " & Val(様式22HF3WK(104, i)) '諸給与_U(４月目)
                    sp = "," : UPDATE_SQL += sp & "H08103 = " & Val(様式22HF3WK(105, i)) '諸給与_V(４月目)
                    sp = "," : UPDATE_SQL += sp & "H08104 = " & Val(様式22HF3WK(106, i)) '諸給与_W(４月目)
                    sp = "," : UPDATE_SQL += sp & "H08105 = " & Val(様式22HF3WK(107, i))
                    sp = "," : UPDATE_SQL += sp & "H08106 = " & Val(様式22HF3WK(108, i))
                    sp = "," : UPDATE_SQL += sp & "H08107 = " & Val(様式22HF3WK(109, i))
                    sp = "," : UPDATE_SQL += sp & "H08108 = " & Val(様式22HF3WK(110, i))
                    sp = "," : UPDATE_SQL += sp & "H08109 = " & Val(様式22HF3WK(111, i))
                    ' Slots 112 to 165 are passed over, and the same formula still holds: 13 + 9 ×
                    ' 17 = 166.
                    sp = "," : UPDATE_SQL += sp & "H08801 = " & Val(様式22HF3WK(166, i)) '諸給与_T(５月目)
                    sp = "," : UPDATE_SQL += sp & "H08802 = " & Val(様式22HF3WK(167, i)) '諸給与_U(５月目)
                    sp = "," : UPDATE_SQL += sp & "H08803 = " & Val(様式22HF3WK(168, i)) '諸給与_V(５月目)
                    sp = "," : UPDATE_SQL += sp & "H08804 = " & Val(様式22HF3WK(169, i)) '諸給与_W(５月目)
                    sp = "," : UPDATE_SQL += sp & "H08805 = " & Val(様式22HF3WK(170, i))
                    sp = "," : UPDATE_SQL += sp & "H08806 = " & Val(様式22HF3WK(171, i))
                    sp = "," : UPDATE_SQL += sp & "H08807 = " & Val(様式22HF3WK(172, i))
                    sp = "," : UPDATE_SQL += sp & "H08808 = " & Val(様式22HF3WK(173, i))
                    sp = "," : UPDATE_SQL += sp & "H08809 = " & Val(様式22HF3WK(174, i))
                    sp = "," : UPDATE_SQL += sp & "H08901 = " & Val(様式22HF3WK(175, i)) '諸給与_T(６月目)
                    sp = "," : UPDATE_SQL += sp & "H08902 = " & Val(様式22HF3WK(176, i)) '諸給与_U(６月目)
                    sp = "," : UPDATE_SQL += sp & "H08903 = " & Val(様式22HF3WK(177, i)) '諸給与_V(６月目)
                    sp = "," : UPDATE_SQL += sp & "H08904 = " & Val(様式22HF3WK(178, i)) '諸給与_W(６月目)
                    sp = "," : UPDATE_SQL += sp & "H08905 = " & Val(様式22HF3WK(179, i))
                    sp = "," : UPDATE_SQL += sp & "H08906 = " & Val(様式22HF3WK(180, i))
                    sp = "," : UPDATE_SQL += sp & "H08907 = " & Val(様式22HF3WK(181, i))
                    sp = "," : UPDATE_SQL += sp & "H08908 = " & Val(様式22HF3WK(182, i))
                    sp = "," : UPDATE_SQL += sp & "H08909 = " & Val(様式22HF3WK(183, i))
                    sp = "," : UPDATE_SQL += sp & "H09001 = " & Val(様式22HF3WK(184, i)) '諸給与_T(７月目)
                    sp = "," : UPDATE_SQL += sp & "H09002 = " & Val(様式22HF3WK(185, i)) '諸給与_U(７月目)
                    sp = "," : UPDATE_SQL += sp & "H09003 = " & Val(様式22HF3WK(186, i)) '諸給与_V(７月目)
                    sp = "," : UPDATE_SQL += sp & "H09004 = " & Val(様式22HF3WK(187, i)) '諸給与_W(７月目)
                    sp = "," : UPDATE_SQL += sp & "H09005 = " & Val(様式22HF3WK(188, i))
                    sp = "," : UPDATE_SQL += sp & "H09006 = " & Val(様式22HF3WK(189, i))
                    sp = "," : UPDATE_SQL += sp & "H09007 = " & Val(様式22HF3WK(190, i))
                    sp = "," : UPDATE_SQL += sp & "H09008 = " & Val(様式22HF3WK(191, i))
                    sp = "," : UPDATE_SQL += sp & "H09009 = " & Val(様式22HF3WK(192, i))
                    sp = ","

                    UPDATE_SQL += " WHERE "
                    ' 年度 is matched against pﾈﾝﾄﾞ as passed, not against the yyyyMMdd form used in
                    ' the lookup.
                    UPDATE_SQL += "年度 = '" & pﾈﾝﾄﾞ & "'"
                    ' The keys go through Val, the same as in the lookup, so both use the same
                    ' numbers.
                    UPDATE_SQL += " AND 都道府県番号 = " & Val(様式22HF3WK(1, i))
                    UPDATE_SQL += " AND 保険者番号 = " & Val(様式22HF3WK(2, i))
                    ' This is an UPDATE only, so a prefecture and insurer with no stored row
                    ' change nothing. No transaction is opened here, so rows already updated stay
                    ' updated when a later row throws.
                    cnt = DBC.ExecuteSql5(UPDATE_SQL)
                End If
            Next

            ' The result is True even when no row passed the check.
            ret = True
        Catch ex As Exception
            ' The error is wrapped with the method name, and the original is kept as the inner
            ' exception.
            Throw New Exception("基022F3国入 " & ex.Message, ex)
        End Try
        Return ret
    End Function

    '2810 ' 【22-H3国】から_マスタへ
    Public Function 基022F3国WK_DIV(ByVal gDIV As String) As Boolean
        ' The result is True whenever the loop finishes, and any error is rethrown, so False is
        ' never returned.
        Dim ret As Boolean = False
        Try
            ' Slot 3 gets gDIV only where it is "" or Nothing, and rows that already hold a value
            ' keep it. Because 基022F3国WKIN sets slot 3 to "", calling this after each load tags
            ' just that load's rows. If the table is still Nothing, GetLength throws and the error
            ' is wrapped.
            For i As Integer = 0 To 様式22HF3WK.GetLength(1) - 1
                If 様式22HF3WK(3, i) = "" Then
                    様式22HF3WK(3, i) = gDIV
                End If
            Next
            ret = True
        Catch ex As Exception
            Throw New Exception("基022F3国WK_DIV " & ex.Message, ex)
        End Try
        Return ret
    End Function

End Class
