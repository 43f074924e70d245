Partial Public Class FPDCLASSck

#Region "基021F3国WKIN 処理 国保"
    '-------------------------------------------------------------------------------
    '　機能：基021F3国WKテキストファイルデータ取込
    '　引数：Byval gFILE        : 読込テキストファイル
    '　戻値：True-正常,False-異常
    '-------------------------------------------------------------------------------
    Function 基021F3国WKIN(ByVal gFILE As String) As Boolean

        基021F3国WKIN = False
        ' Declared outside the Try so the Finally block can close the parser on every exit,
        ' including when the Catch rethrows.
        Dim stream As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try
            ' A missing file returns False before any parser is opened or the shared array is
            ' touched, so columns loaded earlier stay as they were.
            If System.IO.File.Exists(gFILE) = False Then
                基021F3国WKIN = False
                Exit Function
            End If
            ' gIDX1 counts the records read in this call. It starts at -1 so the first record
            ' makes it 0, and it stays -1 when the file has no records, which drives both the
            ' trimming step and the return value at the end.
            Dim gIDX1 As Integer = -1
            ' gIDX2 is the column that receives this call's first record. Each record lands in
            ' column gIDX1 + gIDX2, so files loaded by successive calls append after one another.
            Dim gIDX2 As Integer = 0
            ' Code page 932 is Shift_JIS, so the text file is decoded as Japanese Shift_JIS rather
            ' than UTF-8.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            ' Reading starts at the first line and no line is skipped, so a header line in the
            ' file would be imported as a record.
            stream = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)
            stream.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            ' Fields are split on commas. The parser handles quoted fields, so a comma inside
            ' quotes stays in the field until the cleaning step below removes it.
            stream.SetDelimiters(",")
            ' The shared array has 301 rows (index 0 to 300) and one column per record. A first
            ' load creates it with one empty column ready for the first record.
            If 様式21HF3WK Is Nothing Then
                ReDim 様式21HF3WK(300, 0)
                gIDX2 = 0
            Else
                ' On later loads one spare column is appended. Example: with 3 existing columns (0
                ' to 2) this gives 4 columns and gIDX2 becomes 3, so the first new record fills
                ' column 3. ReDim Preserve can only change the last dimension, which is why
                ' records are columns rather than rows.
                ReDim Preserve 様式21HF3WK(300, 様式21HF3WK.GetLength(1))
                gIDX2 = 様式21HF3WK.GetLength(1) - 1
            End If
            Do While stream.EndOfData = False
                Dim inString() As String
                ' ReadFields returns the current line's fields and advances. A line the parser
                ' cannot read raises an exception, which the Catch wraps.
                inString = stream.ReadFields()

                ' wkstring is recreated with 501 elements for each record, so no value carries
                ' over from the previous line.
                Dim wkstring(500) As String
                Dim i As Integer = 0
                wkstring = Nothing
                ReDim wkstring(500)
                ' Only the first 500 fields are kept, and a short line is padded with "" so the
                ' fixed indexes up to 62 below never go out of range. Example: a 30-field line
                ' gives "" for fields 30 to 499, so the amount rows fed from fields 37 and up are
                ' stored as "".
                For i = 0 To 499
                    If i <= inString.Length - 1 Then
                        ' Commas, apostrophes and semicolons are removed from every field.
                        ' Apostrophes matter because 基021F3国入 places some of these values inside
                        ' quoted SQL literals, where one would end the literal.
                        wkstring(i) = inString(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        wkstring(i) = ""
                    End If
                Next
                ' The first record leaves gIDX1 at 0 and uses the spare column prepared before the
                ' loop. Every later record first grows the array by one column.
                gIDX1 += 1
                Dim x As Integer
                ' Skipped for the first record because its column already exists. For record k (k
                ' ≥ 1) the array grows so that column gIDX2 + k exists.
                If gIDX1 > 0 Then
                    ReDim Preserve 様式21HF3WK(300, 様式21HF3WK.GetLength(1))
                End If
                ' New cells are set to "" so rows that no field maps to, including rows 0 and 3,
                ' are "" rather than Nothing. The assignments that follow take fields 1 and 2 into
                ' rows 1 and 2, then four groups of nine fields, each group 17 apart: 3 to 11, 20
                ' to 28, 37 to 45 and 54 to 62. The same position in every group goes to one block
                ' of rows. For example, fields 3, 20, 37 and 54 go to rows 4 to 7, and fields 4,
                ' 21, 38 and 55 go to rows 13 to 16. Field 0 and the fields between groups are
                ' dropped.
                For x = 0 To 様式21HF3WK.GetLength(0) - 1
                    様式21HF3WK(x, gIDX1 + gIDX2) = ""
                Next
                様式21HF3WK(1, gIDX1 + gIDX2) = wkstring(1).TrimEnd().Replace("""", "")              '都道府県番号
                様式21HF3WK(2, gIDX1 + gIDX2) = wkstring(2).TrimEnd().Replace("""", "")              '保険者番号
                様式21HF3WK(4, gIDX1 + gIDX2) = wkstring(3).TrimEnd().Replace("""", "")              '①件数
                様式21HF3WK(13, gIDX1 + gIDX2) = wkstring(4).TrimEnd().Replace("""", "")             '③件数
                様式21HF3WK(76, gIDX1 + gIDX2) = wkstring(5).TrimEnd().Replace("""", "")             '④件数
                様式21HF3WK(85, gIDX1 + gIDX2) = wkstring(6).TrimEnd().Replace("""", "")             '⑤件数
                様式21HF3WK(94, gIDX1 + gIDX2) = wkstring(7).TrimEnd().Replace("""", "")             '⑥件数
                様式21HF3WK(103, gIDX1 + gIDX2) = wkstring(8).TrimEnd().Replace("""", "")            '⑧件数
                様式21HF3WK(166, gIDX1 + gIDX2) = wkstring(9).TrimEnd().Replace("""", "")            '⑩件数
                様式21HF3WK(175, gIDX1 + gIDX2) = wkstring(10).TrimEnd().Replace("""", "")           '⑪件数 
                様式21HF3WK(184, gIDX1 + gIDX2) = wkstring(11).TrimEnd().Replace("""", "")           '⑫件数
                様式21HF3WK(5, gIDX1 + gIDX2) = wkstring(20).TrimEnd().Replace("""", "")             '①円
                様式21HF3WK(14, gIDX1 + gIDX2) = wkstring(21).TrimEnd().Replace("""", "")            '③円
                様式21HF3WK(77, gIDX1 + gIDX2) = wkstring(22).TrimEnd().Replace("""", "")            '④円
                様式21HF3WK(86, gIDX1 + gIDX2) = wkstring(23).TrimEnd().Replace("""", "")            '⑤円
                様式21HF3WK(95, gIDX1 + gIDX2) = wkstring(24).TrimEnd().Replace("""", "")            '⑥円
                様式21HF3WK(104, gIDX1 + gIDX2) = wkstring(25).TrimEnd().Replace("""", "")           '⑧円
                様式21HF3WK(167, gIDX1 + gIDX2) = wkstring(26).TrimEnd().Replace("""", "")           '⑩円
                様式21HF3WK(176, gIDX1 + gIDX2) = wkstring(27).TrimEnd().Replace("""", "")           '⑪円
                様式21HF3WK(185, gIDX1 + gIDX2) = wkstring(28).TrimEnd().Replace("""", "")           '⑫円
                様式21HF3WK(6, gIDX1 + gIDX2) = wkstring(37).TrimEnd().Replace("""", "")             '①円 
                様式21HF3WK(15, gIDX1 + gIDX2) = wkstring(38).TrimEnd().Replace("""", "")            '③円 
                様式21HF3WK(78, gIDX1 + gIDX2) = wkstring(39).TrimEnd().Replace("""", "")            '④円
                様式21HF3WK(87, gIDX1 + gIDX2) = wkstring(40).TrimEnd().Replace("""", "")            '⑤円
                様式21HF3WK(96, gIDX1 + gIDX2) = wkstring(41).TrimEnd().Replace("""", "")            '⑥円
                様式21HF3WK(105, gIDX1 + gIDX2) = wkstring(42).TrimEnd().Replace("""", "")           '⑧円
                様式21HF3WK(168, gIDX1 + gIDX2) = wkstring(43).TrimEnd().Replace("""", "")           '⑩円
                様式21HF3WK(177, gIDX1 + gIDX2) = wkstring(44).TrimEnd().Replace("""", "")           '⑪円
                様式21HF3WK(186, gIDX1 + gIDX2) = wkstring(45).TrimEnd().Replace("""", "")           '⑫円
                様式21HF3WK(7, gIDX1 + gIDX2) = wkstring(54).TrimEnd().Replace("""", "")             '①円 
                様式21HF3WK(16, gIDX1 + gIDX2) = wkstring(55).TrimEnd().Replace("""", "")            '③円 
                様式21HF3WK(79, gIDX1 + gIDX2) = wkstring(56).TrimEnd().Replace("""", "")            '④円
                様式21HF3WK(88, gIDX1 + gIDX2) = wkstring(57).TrimEnd().Replace("""", "")            '⑤円
                様式21HF3WK(97, gIDX1 + gIDX2) = wkstring(58).TrimEnd().Replace("""", "")            '⑥円
                様式21HF3WK(106, gIDX1 + gIDX2) = wkstring(59).TrimEnd().Replace("""", "")           '⑧円
                様式21HF3WK(169, gIDX1 + gIDX2) = wkstring(60).TrimEnd().Replace("""", "")           '⑩円
                様式21HF3WK(178, gIDX1 + gIDX2) = wkstring(61).TrimEnd().Replace("""", "")           '⑪円
                様式21HF3WK(187, gIDX1 + gIDX2) = wkstring(62).TrimEnd().Replace("""", "")           '⑫円
            Loop
            ' With no records, the spare column prepared before the loop is removed again, so the
            ' array keeps only the previously loaded columns. On a first load this leaves zero
            ' columns.
            If gIDX1 < 0 Then
                ReDim Preserve 様式21HF3WK(300, gIDX2 - 1)
            End If
            stream.Close()
            ' True is returned only when at least one record was read, so an existing but empty
            ' file yields False.
            If gIDX1 >= 0 Then
                基021F3国WKIN = True
            End If
            Exit Function
        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as
            ' InnerException, so callers can tell which import step failed. Without an exception,
            ' the method returns False only for a missing or empty file.
            Throw New Exception("基021F3国WKIN " & ex.Message, ex)
        Finally
            ' Close in Finally also runs when an exception is rethrown, so the file handle is
            ' released on every path after the parser is created.
            If stream IsNot Nothing Then stream.Close()
        End Try
    End Function
    '-------------------------------------------------------------------------------
    '　機能：基021F3国WK 現在の保険者区分データを更新する
    '　引数：Byval gDIV         : 保険者区分
    '　戻値：True-正常,False-異常
    '-------------------------------------------------------------------------------
    Function 基021F3国WK_DIV(ByVal gDIV As String) As Boolean
        基021F3国WK_DIV = False
        Try
            ' Scans every column, old and new. Calling GetLength on a Nothing array raises an
            ' exception here, so 基021F3国WKIN must have created the array first.
            For cnt As Integer = 0 To 様式21HF3WK.GetLength(1) - 1
                ' Only columns whose division row is still "" are tagged. Calling this after each
                ' file load therefore gives that file's records its own division without changing
                ' the tags of earlier files. Example: load file A and call with "1", then load
                ' file B and call with "2": A's columns keep "1" and B's columns get "2". A
                ' Nothing cell also compares equal to "" in VB, so it would be tagged too.
                If 様式21HF3WK(3, cnt) = "" Then
                    様式21HF3WK(3, cnt) = gDIV
                End If
            Next
            基021F3国WK_DIV = True
        Catch ex As Exception
            ' Wraps any failure with the method name, as the loader does.
            Throw New Exception("基021F3国WK_DIV " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    '　機能：様式21HF3データへの内容の書き込み
    '　引数：Byval pﾈﾝﾄﾞ    : 年度
    '　戻値：True-正常,False-異常
    '-------------------------------------------------------------------------------
    Function 基021F3国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基021F3国入 = False
        Try

            Dim SQL As String = ""
            Dim gHNO As String
            Dim gTCD As String
            Dim rtnCNT As Integer

            ' With no loaded data the method returns False and issues no SQL. The loop below, by
            ' contrast, returns True even when no column qualifies.
            If 様式21HF3WK Is Nothing Then
                Exit Function
            End If
            ' Columns are processed in load order, with at most one UPDATE per column.
            For gIDX1 As Integer = 0 To 様式21HF3WK.GetLength(1) - 1
                ' A Nothing in row 0 or an empty row 1 ends the whole loop, not just the current
                ' column, so no column after it is written. Columns created by 基021F3国WKIN have
                ' row 0 set to "", so only the prefecture check can stop at them.
                If 様式21HF3WK(0, gIDX1) Is Nothing Then
                    Exit For
                End If
                If 様式21HF3WK(1, gIDX1) = "" Then
                    Exit For
                End If
                gHNO = 様式21HF3WK(0, gIDX1)
                ' The lookup filter uses the year reformatted as yyyyMMdd and passes the
                ' prefecture and insurer numbers through Val. Val drops leading zeros and stops at
                ' the first non-numeric character, so "013" becomes 13. A year string that
                ' DateTime.Parse cannot read throws, and the Catch wraps it.
                gTCD = ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式21HF3WK(1, gIDX1)) & " AND HCD=" & Val(様式21HF3WK(2, gIDX1)), 0)
                ' Both comparisons are numeric because a String is compared with an Integer, so
                ' "1" and "1.0" both match. A non-numeric lookup result or division raises a cast
                ' error here. Only columns tagged with division 1 whose lookup returns 1 are
                ' updated; all others are skipped silently.
                If gTCD = 1 And 様式21HF3WK(3, gIDX1) = 1 Then
                    '---------------------------------------------------------------------------------
                    'コントロールマスター処理年月から更新
                    '---------------------------------------------------------------------------------
                    Dim wkPREFIX = ""
                    ' wkPREFIX is empty for the first SET item so the list starts without a comma.
                    ' It is "," before every later item.
                    wkPREFIX = ""
                    SQL = ""
                    SQL = SQL & "UPDATE 様式21HF3"
                    SQL = SQL & "   SET "
                    ' The nine H010 columns are written as quoted string literals from rows 4 to
                    ' 12. All later columns go through Val and become numbers, so an empty cell
                    ' writes '' here but 0 below. As loaded by 基021F3国WKIN, only rows 4 to 7 of
                    ' this block carry file values; rows 8 to 12 hold "".
                    SQL = SQL & wkPREFIX & "H01001 = " & "'" & 様式21HF3WK(4, gIDX1) & "'"                      '①件数
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H01002 = " & "'" & 様式21HF3WK(5, gIDX1) & "'"                      '②円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H01003 = " & "'" & 様式21HF3WK(6, gIDX1) & "'"                      '③円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H01004 = " & "'" & 様式21HF3WK(7, gIDX1) & "'"                      '④円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H01005 = " & "'" & 様式21HF3WK(8, gIDX1) & "'"                      '⑤円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H01006 = " & "'" & 様式21HF3WK(9, gIDX1) & "'"                      '⑥円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H01007 = " & "'" & 様式21HF3WK(10, gIDX1) & "'"                     '⑦
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H01008 = " & "'" & 様式21HF3WK(11, gIDX1) & "'"                     '⑧円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H01009 = " & "'" & 様式21HF3WK(12, gIDX1) & "'"                     '⑨
                    wkPREFIX = ","
                    ' Rows 13 to 21 feed H07101 to H07109. Val turns "" into 0 and ignores
                    ' anything after the leading number, so "12a" writes 12. Of these rows, the
                    ' loader fills 13 to 16.
                    SQL = SQL & wkPREFIX & "H07101 = " & Val(様式21HF3WK(13, gIDX1))                            '①件数
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07102 = " & Val(様式21HF3WK(14, gIDX1))                            '②円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07103 = " & Val(様式21HF3WK(15, gIDX1))                            '③円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07104 = " & Val(様式21HF3WK(16, gIDX1))                            '④円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07105 = " & Val(様式21HF3WK(17, gIDX1))                            '⑤円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07106 = " & Val(様式21HF3WK(18, gIDX1))                            '⑥円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07107 = " & Val(様式21HF3WK(19, gIDX1))                            '⑦円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07108 = " & Val(様式21HF3WK(20, gIDX1))                            '⑧円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07109 = " & Val(様式21HF3WK(21, gIDX1))                            '⑨円
                    wkPREFIX = ","
                    ' Each later block of nine rows maps to nine consecutive columns in the same
                    ' way: rows 76 to 84 go to H078, 85 to 93 to H079, 94 to 102 to H080 and 103
                    ' to 111 to H081.
                    SQL = SQL & wkPREFIX & "H07801 = " & Val(様式21HF3WK(76, gIDX1))                            '①件数
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07802 = " & Val(様式21HF3WK(77, gIDX1))                            '②円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07803 = " & Val(様式21HF3WK(78, gIDX1))                            '③円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07804 = " & Val(様式21HF3WK(79, gIDX1))                            '④円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07805 = " & Val(様式21HF3WK(80, gIDX1))                            '⑤円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07806 = " & Val(様式21HF3WK(81, gIDX1))                            '⑥円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07807 = " & Val(様式21HF3WK(82, gIDX1))                            '⑦円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07808 = " & Val(様式21HF3WK(83, gIDX1))                            '⑧円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07809 = " & Val(様式21HF3WK(84, gIDX1))                            '⑨円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07901 = " & Val(様式21HF3WK(85, gIDX1))                            '①件数
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07902 = " & Val(様式21HF3WK(86, gIDX1))                            '②円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07903 = " & Val(様式21HF3WK(87, gIDX1))                            '③円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07904 = " & Val(様式21HF3WK(88, gIDX1))                            '④円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07905 = " & Val(様式21HF3WK(89, gIDX1))                            '⑤円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07906 = " & Val(様式21HF3WK(90, gIDX1))                            '⑥円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07907 = " & Val(様式21HF3WK(91, gIDX1))                            '⑦円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07908 = " & Val(様式21HF3WK(92, gIDX1))                            '⑧円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H07909 = " & Val(様式21HF3WK(93, gIDX1))                            '⑨円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08001 = " & Val(様式21HF3WK(94, gIDX1))                            '①件数
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08002 = " & Val(様式21HF3WK(95, gIDX1))                            '②円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08003 = " & Val(様式21HF3WK(96, gIDX1))                            '③円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08004 = " & Val(様式21HF3WK(97, gIDX1))                            '④円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08005 = " & Val(様式21HF3WK(98, gIDX1))                            '⑤円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08006 = " & Val(様式21HF3WK(99, gIDX1))                            '⑥円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08007 = " & Val(様式21HF3WK(100, gIDX1))                           '⑦円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08008 = " & Val(様式21HF3WK(101, gIDX1))                           '⑧円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08009 = " & Val(様式21HF3WK(102, gIDX1))                           '⑨円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08101 = " & Val(様式21HF3WK(103, gIDX1))                           '①件数
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08102 = " & Val(様式21HF3WK(104, gIDX1))                           '②円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08103 = " & Val(様式21HF3WK(105, gIDX1))                           '③円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08104 = " & Val(様式21HF3WK(106, gIDX1))                           '④円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08105 = " & Val(様式21HF3WK(107, gIDX1))                           '⑤円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08106 = " & Val(様式21HF3WK(108, gIDX1))                           '⑥円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08107 = " & Val(様式21HF3WK(109, gIDX1))                           '⑦円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08108 = " & Val(様式21HF3WK(110, gIDX1))                           '⑧円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08109 = " & Val(様式21HF3WK(111, gIDX1))                           '⑨円
                    wkPREFIX = ","
                    ' Rows 166 to 174, 175 to 183 and 184 to 192 fill H088, H089 and H090. Rows
                    ' 112 to 165 are not written by this statement.
                    SQL = SQL & wkPREFIX & "H08801 = " & Val(様式21HF3WK(166, gIDX1))                           '⑩件数
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08802 = " & Val(様式21HF3WK(167, gIDX1))                           '⑩円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08803 = " & Val(様式21HF3WK(168, gIDX1))                           '⑩円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08804 = " & Val(様式21HF3WK(169, gIDX1))                           '⑩円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08805 = " & Val(様式21HF3WK(170, gIDX1))                           '⑩円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08806 = " & Val(様式21HF3WK(171, gIDX1))                           '⑩円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08807 = " & Val(様式21HF3WK(172, gIDX1))                           '⑩円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08808 = " & Val(様式21HF3WK(173, gIDX1))                           '⑩円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08809 = " & Val(様式21HF3WK(174, gIDX1))                           '⑩円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08901 = " & Val(様式21HF3WK(175, gIDX1))                           '⑪件数
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08902 = " & Val(様式21HF3WK(176, gIDX1))                           '⑪円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08903 = " & Val(様式21HF3WK(177, gIDX1))                           '⑪円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08904 = " & Val(様式21HF3WK(178, gIDX1))                           '⑪円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08905 = " & Val(様式21HF3WK(179, gIDX1))                           '⑪円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08906 = " & Val(様式21HF3WK(180, gIDX1))                           '⑪円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08907 = " & Val(様式21HF3WK(181, gIDX1))                           '⑪円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08908 = " & Val(様式21HF3WK(182, gIDX1))                           '⑪円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H08909 = " & Val(様式21HF3WK(183, gIDX1))                           '⑪円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H09001 = " & Val(様式21HF3WK(184, gIDX1))                           '⑫-1件数
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H09002 = " & Val(様式21HF3WK(185, gIDX1))                           '⑫-1円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H09003 = " & Val(様式21HF3WK(186, gIDX1))                           '⑫-2円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H09004 = " & Val(様式21HF3WK(187, gIDX1))                           '⑫-3円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H09005 = " & Val(様式21HF3WK(188, gIDX1))                           '⑫-4円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H09006 = " & Val(様式21HF3WK(189, gIDX1))                           '⑫-5円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H09007 = " & Val(様式21HF3WK(190, gIDX1))                           '⑫-6円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H09008 = " & Val(様式21HF3WK(191, gIDX1))                           '⑫-7円
                    wkPREFIX = ","
                    SQL = SQL & wkPREFIX & "H09009 = " & Val(様式21HF3WK(192, gIDX1))                           '⑫-8円
                    wkPREFIX = ","
                    ' The WHERE clause uses the year string exactly as passed, not the yyyyMMdd
                    ' form used for the lookup. It matches the prefecture and insurer numbers as
                    ' Val numbers, so a year with no matching table row makes the UPDATE affect no
                    ' rows rather than add one.
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = " & "'" & pﾈﾝﾄﾞ & "'"
                    SQL = SQL & " AND " & "都道府県番号 = " & Val(様式21HF3WK(1, gIDX1))
                    SQL = SQL & " AND " & "保険者番号 = " & Val(様式21HF3WK(2, gIDX1))
                    ' The returned count is stored but not examined, so the loop moves on to the
                    ' next column whatever it is.
                    rtnCNT = DBC.ExecuteSql5(SQL)
                End If
            Next
            基021F3国入 = True
            ' True is returned once the loop finishes, whether or not any UPDATE ran.
            Exit Function
        Catch ex As Exception
            ' The method name is prefixed and the original exception is kept as InnerException,
            ' matching the other two methods.
            Throw New Exception("基021F3国入 " & ex.Message, ex)
        Finally
        End Try
    End Function
#End Region
End Class
