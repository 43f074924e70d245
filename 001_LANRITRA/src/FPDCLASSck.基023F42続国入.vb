' Reads a Shift_JIS comma-delimited file into the shared two-dimensional string array 様式23HF04WK,
' tags newly loaded records, and writes totals from the work array 様式23HF042W back to table
' 様式23HF042N. Both arrays hold one record per column and one field per row. 基023F4国WKIN appends
' columns to whatever 様式23HF04WK already holds and leaves row 3 empty, so calling 基023F4国WK_DIV
' after each load stamps only the new columns. 基023F42続国入 issues one UPDATE per qualifying record
' of 様式23HF042W. Every method rethrows failures with its own name prefixed to the message.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text


Partial Public Class FPDCLASSck
#Region "[23/F4 高額医療費等集計台帳]"


    '***********************************************************************
    Public Function 基023F42続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基023F42続国入 = False

        ' Any failure, including a pﾈﾝﾄﾞ that Date.Parse rejects or a database error, is rewrapped
        ' in the Catch below rather than returned as False.
        Try

            ' False is returned only when the work array was never built; an array with no usable
            ' records still yields True.
            If 様式23HF042W Is Nothing Then
                Return False
            End If

            ' strSqlCmp is the separator written before each SET item: empty for the first, a
            ' comma after it, so the list never gets a leading or trailing comma.
            Dim strSQL As String = ""
            Dim strSqlCmp As String
            ' Walks records column by column, because the second dimension indexes records.
            For j As Integer = 0 To 様式23HF042W.GetLength(1) - 1
                ' Stops at the first column with no row 0 or an empty row 1, so any records after
                ' such a gap are never written.
                If 様式23HF042W(0, j) Is Nothing OrElse 様式23HF042W(1, j) = "" Then
                    Exit For
                End If

                ' The record qualifies only when the CONTL lookup for this year, prefecture and
                ' insurer returns 1 and row 3 equals 2. The year is reformatted as eight digits
                ' yyyyMMdd for the lookup, while the UPDATE below matches the raw pﾈﾝﾄﾞ text.
                ' Because And is used rather than AndAlso, the lookup runs for every record, even
                ' when row 3 is not 2.
                If ワーク参照2("CONTL", "SEL", "NENDO='" + Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") +
                                                 "' AND TCD=" & Val(様式23HF042W(1, j)) & " AND HCD=" & Val(様式23HF042W(2, j)),
                                    0) = 1 And 様式23HF042W(3, j) = 2 Then
                    ' Both strings are reset per record so each pass builds a fresh, independent
                    ' statement.
                    strSqlCmp = ""
                    strSQL = ""
                    strSQL = strSQL + "UPDATE 様式23HF042N"
                    strSQL = strSQL + "   SET "
                    strSqlCmp = ""
                    ' Val reads the leading number of each cell and yields 0 for an empty or
                    ' non-numeric cell, so every column is always set. For example, "12abc" gives
                    ' 12, and "" gives 0.
                    strSQL = strSQL + strSqlCmp + "H13101 = " & Val(様式23HF042W(4, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13102 = " & Val(様式23HF042W(5, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13103 = " & Val(様式23HF042W(6, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13104 = " & Val(様式23HF042W(7, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13105 = " & Val(様式23HF042W(8, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13106 = " & Val(様式23HF042W(9, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13107 = " & Val(様式23HF042W(10, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13201 = " & Val(様式23HF042W(11, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13202 = " & Val(様式23HF042W(12, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13203 = " & Val(様式23HF042W(13, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13204 = " & Val(様式23HF042W(14, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13205 = " & Val(様式23HF042W(15, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13206 = " & Val(様式23HF042W(16, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13207 = " & Val(様式23HF042W(17, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13301 = " & Val(様式23HF042W(18, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13302 = " & Val(様式23HF042W(19, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13303 = " & Val(様式23HF042W(20, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13304 = " & Val(様式23HF042W(21, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13305 = " & Val(様式23HF042W(22, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13306 = " & Val(様式23HF042W(23, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13307 = " & Val(様式23HF042W(24, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13401 = " & Val(様式23HF042W(25, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13402 = " & Val(様式23HF042W(26, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13403 = " & Val(様式23HF042W(27, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13404 = " & Val(様式23HF042W(28, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13405 = " & Val(様式23HF042W(29, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13406 = " & Val(様式23HF042W(30, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13407 = " & Val(様式23HF042W(31, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13501 = " & Val(様式23HF042W(32, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13502 = " & Val(様式23HF042W(33, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13503 = " & Val(様式23HF042W(34, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13504 = " & Val(様式23HF042W(35, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13505 = " & Val(様式23HF042W(36, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13506 = " & Val(様式23HF042W(37, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13507 = " & Val(様式23HF042W(38, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13601 = " & Val(様式23HF042W(39, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13602 = " & Val(様式23HF042W(40, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13603 = " & Val(様式23HF042W(41, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13604 = " & Val(様式23HF042W(42, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13605 = " & Val(様式23HF042W(43, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13606 = " & Val(様式23HF042W(44, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13607 = " & Val(様式23HF042W(45, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13701 = " & Val(様式23HF042W(46, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13702 = " & Val(様式23HF042W(47, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13703 = " & Val(様式23HF042W(48, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13704 = " & Val(様式23HF042W(49, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13705 = " & Val(様式23HF042W(50, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13706 = " & Val(様式23HF042W(51, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13707 = " & Val(様式23HF042W(52, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13801 = " & Val(様式23HF042W(53, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13802 = " & Val(様式23HF042W(54, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13803 = " & Val(様式23HF042W(55, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13804 = " & Val(様式23HF042W(56, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13805 = " & Val(様式23HF042W(57, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13806 = " & Val(様式23HF042W(58, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13807 = " & Val(様式23HF042W(59, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13901 = " & Val(様式23HF042W(60, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13902 = " & Val(様式23HF042W(61, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13903 = " & Val(様式23HF042W(62, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13904 = " & Val(様式23HF042W(63, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13905 = " & Val(様式23HF042W(64, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13906 = " & Val(様式23HF042W(65, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H13907 = " & Val(様式23HF042W(66, j)) : strSqlCmp = ","
                    ' H131xx through H140xx form ten groups of seven columns fed by rows 4 to 73
                    ' in order. For example, group H135 starts at row 4 + 4×7 = 32.
                    strSQL = strSQL + strSqlCmp + "H14001 = " & Val(様式23HF042W(67, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H14002 = " & Val(様式23HF042W(68, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H14003 = " & Val(様式23HF042W(69, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H14004 = " & Val(様式23HF042W(70, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H14005 = " & Val(様式23HF042W(71, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H14006 = " & Val(様式23HF042W(72, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H14007 = " & Val(様式23HF042W(73, j)) : strSqlCmp = ","


                    ' The ten H1nnI columns take rows 144 to 153, one per group; rows 74 to 143
                    ' are not written by this statement.
                    strSQL = strSQL + strSqlCmp + "H131I = " & Val(様式23HF042W(144, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H132I = " & Val(様式23HF042W(145, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H133I = " & Val(様式23HF042W(146, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H134I = " & Val(様式23HF042W(147, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H135I = " & Val(様式23HF042W(148, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H136I = " & Val(様式23HF042W(149, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H137I = " & Val(様式23HF042W(150, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H138I = " & Val(様式23HF042W(151, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H139I = " & Val(様式23HF042W(152, j)) : strSqlCmp = ","
                    strSQL = strSQL + strSqlCmp + "H140I = " & Val(様式23HF042W(153, j)) : strSqlCmp = ","

                    ' The WHERE key is year, prefecture number and insurer number, the same three
                    ' values that the CONTL lookup was checked against.
                    strSQL = strSQL + " WHERE "
                    ' The year is the only text value placed in the statement, so its single
                    ' quotes are doubled; the two numbers pass through Val and carry digits only.
                    strSQL = strSQL + "年度 = '" + pﾈﾝﾄﾞ.Replace("'", "''") + "'"
                    strSQL = strSQL + " AND 都道府県番号 = " & Val(様式23HF042W(1, j))
                    strSQL = strSQL + " AND 保険者番号 = " & Val(様式23HF042W(2, j))

                    ''個別処理
                    Dim intRet As Integer = DBC.ExecuteSql5(strSQL)
                End If
            Next
            ' Reached after all records up to the first blank column are processed; the result of
            ' each ExecuteSql5 call is not inspected.
            Return True

        Catch ex As System.Exception
            ' The original exception is kept as InnerException, with the method name prefixed to
            ' the message.
            Throw New Exception("基023F42続国入 " + ex.Message, ex)
        End Try

    End Function
    '***********************************************************************
    Public Function 基023F4国WKIN(gFILE As String) As Boolean

        '戻り値=FALSE:終了

        基023F4国WKIN = False
        ' Starts at -1 and is incremented per line read, so after the loop it holds the last
        ' zero-based record offset, or -1 when the file had no data lines.
        Dim positioni As Integer    ''テキストから取込み判定（保険者番号が取得できたら＝１以上）
        Dim fp As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try
            ' A missing file returns False before the work array is touched.
            If System.IO.File.Exists(gFILE) = False Then
                Return False
            End If

            positioni = -1
            Dim int上期先頭 As Integer = 0

            Dim Rec() As String
            ' Code page 932 is Shift_JIS, so the file is decoded with that encoding.
            Dim myEncoding1 As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            fp = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, myEncoding1)

            fp.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited

            ' Fields are split on commas; TextFieldParser handles the splitting, and the values
            ' are cleaned further per field below.
            fp.SetDelimiters(New String() {","})

            ' A first load creates one column at index 0; later loads keep the existing columns
            ' and add one, as explained below.
            If 様式23HF04WK Is Nothing Then
                ReDim 様式23HF04WK(300, 0)
                int上期先頭 = 0
            Else
                ReDim Preserve 様式23HF04WK(300, 様式23HF04WK.GetLength(1))
                ' New records start right after the existing columns. With 5 columns (0-4), the
                ' array grows to 6 and the first record lands in column 5, the next in column 6.
                ' The column is added before any line is read; an empty file gives it back after
                ' the loop.
                int上期先頭 = 様式23HF04WK.GetLength(1) - 1
            End If
            ' Each data line becomes exactly one new column of 様式23HF04WK.
            Do Until fp.EndOfData
                Rec = fp.ReadFields()
                Dim strBUF() As String = Nothing
                ' strBUF is padded to a fixed size so the fixed field indexes below never run past
                ' a short line; missing fields read as "".
                ReDim strBUF(500)
                For i As Integer = 0 To 499
                    If i <= Rec.Length - 1 Then
                        ' Commas, apostrophes and semicolons are removed from every field, which
                        ' also keeps them out of any SQL or CSV built from the array later.
                        strBUF(i) = Rec(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        strBUF(i) = ""
                    End If
                Next

                ' The first line uses the column already added before the loop; each later line
                ' grows the array by one more column.
                positioni = positioni + 1
                ' For example, a first load of three lines uses columns 0, 1 and 2. Two more lines
                ' on the next call then use columns 3 and 4.
                If positioni > 0 Then
                    ReDim Preserve 様式23HF04WK(300, 様式23HF04WK.GetLength(1))
                End If
                ' All 301 rows of the new column are blanked first, so rows with no source field,
                ' including rows 0 and 3, read as "" rather than Nothing. Fields then land in
                ' slots nine rows apart. Fields 3 to 13 go to rows 4, 13, …, 94, fields 24 to 34
                ' to rows 5, 14, …, 95, fields 45 to 55 to rows 6, 15, …, 96, and fields 66 to 76
                ' to rows 7, 16, …, 97. For example, field 28 is the fifth of its block and lands
                ' at row 5 + 4×9 = 41. Fields 87 to 96 go straight to rows 193 to 202, and fields
                ' 1 and 2 go to rows 1 and 2. Each value is right-trimmed and has its double
                ' quotes removed.
                For iX As Integer = 0 To 様式23HF04WK.GetLength(0) - 1
                    様式23HF04WK(iX, positioni + int上期先頭) = ""
                Next


                '    年度
                様式23HF04WK(1, positioni + int上期先頭) = strBUF(1).TrimEnd.Replace(Chr(34), "")

                ' 2      Text1（2）都道府県コ-ド
                様式23HF04WK(2, positioni + int上期先頭) = strBUF(2).TrimEnd.Replace(Chr(34), "")

                ' 4      Text1（4）保険者番号
                様式23HF04WK(4, positioni + int上期先頭) = strBUF(3).TrimEnd.Replace(Chr(34), "")

                '　　　'1　　　　　　　　　　　　　税込所得区分①
                '　　　'2　　　　　　　　　　　　　税込所得区分②
                '　　　Text1（13）　　　　　　　　　世帯状況
                様式23HF04WK(13, positioni + int上期先頭) = strBUF(4).TrimEnd.Replace(Chr(34), "")

                '　　'資格検索キー　　　　　　　　　　　資格検索キー
                '               【基033】KOU2000	    被保険者情報（高2000）
                '年度	                            年度
                '都道府県番号	                    Text1（2）都道府県コ-ド
                様式23HF04WK(22, positioni + int上期先頭) = strBUF(5).TrimEnd.Replace(Chr(34), "")

                '　　　Text1（41）　　　　　　　　　世帯状況
                様式23HF04WK(31, positioni + int上期先頭) = strBUF(6).TrimEnd.Replace(Chr(34), "")

                '　　　Text1（49）　　　　　　　　　世帯状況
                様式23HF04WK(40, positioni + int上期先頭) = strBUF(7).TrimEnd.Replace(Chr(34), "")

                '　　　Text1（58）　　　　　　　　　世帯状況
                様式23HF04WK(49, positioni + int上期先頭) = strBUF(8).TrimEnd.Replace(Chr(34), "")

                '　　　Text1（67）　　　　　　　　　世帯状況
                様式23HF04WK(58, positioni + int上期先頭) = strBUF(9).TrimEnd.Replace(Chr(34), "")

                '　　　Text1（76）　　　　　　　　　世帯状況
                様式23HF04WK(67, positioni + int上期先頭) = strBUF(10).TrimEnd.Replace(Chr(34), "")

                '　　　Text1（85）　　　　　　　　　世帯状況
                様式23HF04WK(76, positioni + int上期先頭) = strBUF(11).TrimEnd.Replace(Chr(34), "")

                '　　　Text1（94）　　　　　　　　　世帯状況
                様式23HF04WK(85, positioni + int上期先頭) = strBUF(12).TrimEnd.Replace(Chr(34), "")

                '        Text1（103）　　　　　　　　世帯状況
                様式23HF04WK(94, positioni + int上期先頭) = strBUF(13).TrimEnd.Replace(Chr(34), "")

                '　　　Text1（111）　　　　　　　　　世帯状況
                '　　　Text1（119）　　　　　　　　　世帯状況
                '　　　Text1（120）　　　　　　　　　高額該当状況

                'ＭＭＹＹ 2  Text1（15）年度
                様式23HF04WK(5, positioni + int上期先頭) = strBUF(24).TrimEnd.Replace(Chr(34), "")

                'ＭＭＹＹ 2  Text1（24）年月（陽暦）
                様式23HF04WK(14, positioni + int上期先頭) = strBUF(25).TrimEnd.Replace(Chr(34), "")

                'ＭＭＹＹ 2  Text1（33）年月（陽暦）
                様式23HF04WK(23, positioni + int上期先頭) = strBUF(26).TrimEnd.Replace(Chr(34), "")

                'ＭＭＹＹ 2  
                様式23HF04WK(32, positioni + int上期先頭) = strBUF(27).TrimEnd.Replace(Chr(34), "")

                'ＭＭＹＹ 2  
                様式23HF04WK(41, positioni + int上期先頭) = strBUF(28).TrimEnd.Replace(Chr(34), "")

                'ＭＭＹＹ 2  
                様式23HF04WK(50, positioni + int上期先頭) = strBUF(29).TrimEnd.Replace(Chr(34), "")

                'ＭＭＹＹ 2  
                様式23HF04WK(59, positioni + int上期先頭) = strBUF(30).TrimEnd.Replace(Chr(34), "")

                'ＭＭＹＹ 2  
                様式23HF04WK(68, positioni + int上期先頭) = strBUF(31).TrimEnd.Replace(Chr(34), "")

                'ＭＭＹＹ 2  
                様式23HF04WK(77, positioni + int上期先頭) = strBUF(32).TrimEnd.Replace(Chr(34), "")

                'ＭＭＹＹ 2  
                様式23HF04WK(86, positioni + int上期先頭) = strBUF(33).TrimEnd.Replace(Chr(34), "")

                'ＭＭＹＹ 2  
                様式23HF04WK(95, positioni + int上期先頭) = strBUF(34).TrimEnd.Replace(Chr(34), "")

                ''MOEHCD 8 Text1（4）保険者番号
                様式23HF04WK(6, positioni + int上期先頭) = strBUF(45).TrimEnd.Replace(Chr(34), "")

                ''HHMK 1 Text1（5）被保険者番号
                様式23HF04WK(15, positioni + int上期先頭) = strBUF(46).TrimEnd.Replace(Chr(34), "")

                ''KNRI 31 Text1（6）給付管理番号
                様式23HF04WK(24, positioni + int上期先頭) = strBUF(47).TrimEnd.Replace(Chr(34), "")

                ''Text1（8）資格喪失年月日
                様式23HF04WK(33, positioni + int上期先頭) = strBUF(48).TrimEnd.Replace(Chr(34), "")

                ''Text1（15）年度
                様式23HF04WK(42, positioni + int上期先頭) = strBUF(49).TrimEnd.Replace(Chr(34), "")


                ''Text1（24）年月（陽暦）
                様式23HF04WK(51, positioni + int上期先頭) = strBUF(50).TrimEnd.Replace(Chr(34), "")


                ''Text1（33）年月（陽暦）
                様式23HF04WK(60, positioni + int上期先頭) = strBUF(51).TrimEnd.Replace(Chr(34), "")

                ''MEI_H                           明細Ｎｏ
                様式23HF04WK(69, positioni + int上期先頭) = strBUF(52).TrimEnd.Replace(Chr(34), "")

                ''KATA_H                          給付種別ｺｰﾄﾞ１
                様式23HF04WK(78, positioni + int上期先頭) = strBUF(53).TrimEnd.Replace(Chr(34), "")

                'ＭＭＹＹ 2  
                様式23HF04WK(87, positioni + int上期先頭) = strBUF(54).TrimEnd.Replace(Chr(34), "")

                ''Text1（103）　　　　　　　　　世帯状況
                様式23HF04WK(96, positioni + int上期先頭) = strBUF(55).TrimEnd.Replace(Chr(34), "")


                '　'Text1（7）一部負担金　請求内容
                様式23HF04WK(7, positioni + int上期先頭) = strBUF(66).TrimEnd.Replace(Chr(34), "")

                'Text1（16）自己負担
                様式23HF04WK(16, positioni + int上期先頭) = strBUF(67).TrimEnd.Replace(Chr(34), "")

                'Text1（25）　入院外の負担額
                様式23HF04WK(25, positioni + int上期先頭) = strBUF(68).TrimEnd.Replace(Chr(34), "")

                'Text1（34）
                様式23HF04WK(34, positioni + int上期先頭) = strBUF(69).TrimEnd.Replace(Chr(34), "")

                'Text1（43）
                様式23HF04WK(43, positioni + int上期先頭) = strBUF(70).TrimEnd.Replace(Chr(34), "")

                'Text1（52）
                様式23HF04WK(52, positioni + int上期先頭) = strBUF(71).TrimEnd.Replace(Chr(34), "")

                'Text1（61）　
                様式23HF04WK(61, positioni + int上期先頭) = strBUF(72).TrimEnd.Replace(Chr(34), "")

                'Text1（70）　
                様式23HF04WK(70, positioni + int上期先頭) = strBUF(73).TrimEnd.Replace(Chr(34), "")

                'Text1（79）　
                様式23HF04WK(79, positioni + int上期先頭) = strBUF(74).TrimEnd.Replace(Chr(34), "")

                'Text1（88）　
                様式23HF04WK(88, positioni + int上期先頭) = strBUF(75).TrimEnd.Replace(Chr(34), "")

                'Text1（97）　
                様式23HF04WK(97, positioni + int上期先頭) = strBUF(76).TrimEnd.Replace(Chr(34), "")

                '　'Text1（10）一部負担金　請求内容（折返入院）
                様式23HF04WK(193, positioni + int上期先頭) = strBUF(87).TrimEnd.Replace(Chr(34), "")

                'Text1（18）自己負担
                様式23HF04WK(194, positioni + int上期先頭) = strBUF(88).TrimEnd.Replace(Chr(34), "")

                'Text1（26）入院外の負担額
                様式23HF04WK(195, positioni + int上期先頭) = strBUF(89).TrimEnd.Replace(Chr(34), "")

                'Text1（35）　入院内標準負担額　　　
                様式23HF04WK(196, positioni + int上期先頭) = strBUF(90).TrimEnd.Replace(Chr(34), "")

                'Text1（44）　入院外標準負担額
                様式23HF04WK(197, positioni + int上期先頭) = strBUF(91).TrimEnd.Replace(Chr(34), "")

                'Text1（53）　　高額の服薬に係る負担額
                様式23HF04WK(198, positioni + int上期先頭) = strBUF(92).TrimEnd.Replace(Chr(34), "")

                'Text1（62）　世帯分を差し引いた限度額
                様式23HF04WK(199, positioni + int上期先頭) = strBUF(93).TrimEnd.Replace(Chr(34), "")

                'Text1（71）　高額自己負担額の内　世帯の負担額
                様式23HF04WK(200, positioni + int上期先頭) = strBUF(94).TrimEnd.Replace(Chr(34), "")

                'Text1（80）　高額自己負担額の内　出産育児一時金相当額１
                様式23HF04WK(201, positioni + int上期先頭) = strBUF(95).TrimEnd.Replace(Chr(34), "")

                'Text1（89）　 一部負担金申請額
                様式23HF04WK(202, positioni + int上期先頭) = strBUF(96).TrimEnd.Replace(Chr(34), "")
            Loop

            ' With no data lines, the column added before the loop is dropped again, leaving
            ' int上期先頭 columns. When the array started as Nothing, that is zero columns.
            If positioni < 0 Then ReDim Preserve 様式23HF04WK(300, int上期先頭 - 1)
            ' The parser is closed here on success; the Finally block closes it again on every
            ' path, including an exception.
            fp.Close()


            ' True means at least one line was appended; an empty file falls through and returns
            ' the False set at the start.
            If positioni >= 0 Then
                Return True
            End If
        Catch ex As System.Exception
            Throw New Exception("基023F4国WKIN " + ex.Message, ex)

        Finally
            ' Closing in Finally releases the file even when reading or mapping throws.
            If fp IsNot Nothing Then fp.Close()
        End Try

    End Function

    '***********************************************************************
    Public Function 基023F4国WK_DIV(ByVal gDIV As String) As Boolean
        基023F4国WK_DIV = False

        ' 様式23HF04WK must already exist; if it is Nothing, GetLength throws, and that error is
        ' rewrapped below.
        Try
            ' Scans every column, old and new, but only blank row-3 values are changed.
            For i As Integer = 0 To 様式23HF04WK.GetLength(1) - 1
                ' Row 3 is left blank by 基023F4国WKIN, so only columns loaded since the last call
                ' receive gDIV, and earlier tags are kept. For example, loading file A and tagging
                ' it "1", then loading file B and tagging it "2", leaves A's columns as "1".
                If 様式23HF04WK(3, i) = "" Then
                    様式23HF04WK(3, i) = gDIV
                End If

            Next
            ' Always True when the scan completes; there is no case that returns False.
            Return True

        Catch ex As System.Exception
            ' The failure keeps its original exception as InnerException, with the method name
            ' prefixed to the message.
            Throw New Exception("基023F4国WK_DIV " + ex.Message, ex)
        End Try

    End Function


#End Region
End Class
