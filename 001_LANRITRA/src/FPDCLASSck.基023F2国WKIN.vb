Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.FileIO
Partial Public Class FPDCLASSck

#Region "様式23準拠(平成29年改正対応)"
    '"様式23準拠(平成29年改正対応)のユーザファイル取込(CSVファイル)結果を保存する(ワーク)"

    Public Function 基023F2国WKIN(ByVal gFILE As String) As Boolean

        ' The parser is declared outside Try so the Finally block can still close it after an
        ' exception or after the Exit Function below.
        Dim fp As TextFieldParser = Nothing

        Dim rbuf As String
        Dim wkbuf As String
        Dim recs() As String
        Dim idx As Integer
        Dim i As Integer

        Const NF = 500

        基023F2国WKIN = False

        Try

            ' A missing file returns False and leaves 様式23HF02WK as it was.
            If System.IO.File.Exists(gFILE) = False Then
                Exit Function
            End If


            ' idx counts the CSV lines read. It starts at -1 so the first line is 0, and after the
            ' loop it is still -1 only when the file had no lines.
            idx = -1
            Dim cols As Integer = 0

            ' Either branch opens the file as Shift-JIS, code page 932, and the parser splits each
            ' line on commas.
            Dim ecod As Integer = 0       'コードページ
            If ecod = 1 Then
                Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
                fp = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)
            Else
                Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
                fp = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)
            End If
            fp.TextFieldType = FieldType.Delimited
            fp.SetDelimiters(",")


            ' Rows sit in the second dimension because ReDim Preserve can resize only the last
            ' one. A new table starts with one empty slot. An existing table gains one slot at its
            ' old length, and cols points at that slot. With 5 rows stored, the bound becomes 5,
            ' giving 6 slots, and the first CSV line lands in slot 5.
            If 様式23HF02WK Is Nothing Then
                ReDim 様式23HF02WK(300, 0)
                cols = 0
            Else
                ReDim Preserve 様式23HF02WK(300, 様式23HF02WK.GetLength(1))
                cols = 様式23HF02WK.GetLength(1) - 1
            End If

            ' Each line maps CSV fields 1 and 2 to fields 1 and 2, and CSV field 3 to field 4.
            ' Four runs of six follow: CSV 4 to 9 go to fields 5, 59, 68, 77, 86 and 95, and each
            ' later run shifts every target up by one, so CSV 10 goes to field 6 and CSV 22 to
            ' field 8. CSV 28 to 32 go to fields 199 to 203.
            Do Until fp.EndOfData

                'CSVファイルから１レコード分の読み込み
                Dim rcds() As String = fp.ReadFields
                ' recs2 has 501 entries. Fields are copied with commas, apostrophes and semicolons
                ' removed, so a quoted "2,500" is stored as "2500". Indexes past the end of the
                ' line, up to 499, are set to "", so the fixed reads below never see Nothing.
                Dim recs2() As String = Nothing
                ReDim recs2(500)

                For i = 0 To rcds.Length - 1
                    recs2(i) = rcds(i).Replace(",", "").Replace("'", "").Replace(";", "")
                Next
                For i = rcds.Length To 499
                    recs2(i) = ""
                Next

                ' Every line becomes a row, including a header line if the file has one.
                idx = idx + 1

                ' The first line uses the slot made before the loop, and each later line adds one
                ' more, so line n of the file goes to slot cols + n.
                If idx > 0 Then
                    ReDim Preserve 様式23HF02WK(300, 様式23HF02WK.GetLength(1))
                End If

                ' All 301 fields of the slot are cleared to "". Fields 0 and 3 are never filled
                ' from the CSV. Field 0 therefore stays "" rather than Nothing, which lets
                ' 基023F2国入 get past its Nothing check. Field 3 stays empty for 基023F2国WK_DIV to
                ' tag.
                For i = 0 To 様式23HF02WK.GetLength(0) - 1
                    様式23HF02WK(i, idx + cols) = ""
                Next
                様式23HF02WK(1, idx + cols) = recs2(1).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(2, idx + cols) = recs2(2).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(4, idx + cols) = recs2(3).TrimEnd.Replace(Chr(34), "")

                様式23HF02WK(5, idx + cols) = recs2(4).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(59, idx + cols) = recs2(5).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(68, idx + cols) = recs2(6).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(77, idx + cols) = recs2(7).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(86, idx + cols) = recs2(8).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(95, idx + cols) = recs2(9).TrimEnd.Replace(Chr(34), "")

                様式23HF02WK(6, idx + cols) = recs2(10).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(60, idx + cols) = recs2(11).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(69, idx + cols) = recs2(12).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(78, idx + cols) = recs2(13).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(87, idx + cols) = recs2(14).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(96, idx + cols) = recs2(15).TrimEnd.Replace(Chr(34), "")

                様式23HF02WK(7, idx + cols) = recs2(16).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(61, idx + cols) = recs2(17).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(70, idx + cols) = recs2(18).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(79, idx + cols) = recs2(19).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(88, idx + cols) = recs2(20).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(97, idx + cols) = recs2(21).TrimEnd.Replace(Chr(34), "")

                様式23HF02WK(8, idx + cols) = recs2(22).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(62, idx + cols) = recs2(23).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(71, idx + cols) = recs2(24).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(80, idx + cols) = recs2(25).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(89, idx + cols) = recs2(26).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(98, idx + cols) = recs2(27).TrimEnd.Replace(Chr(34), "")

                様式23HF02WK(199, idx + cols) = recs2(28).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(200, idx + cols) = recs2(29).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(201, idx + cols) = recs2(30).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(202, idx + cols) = recs2(31).TrimEnd.Replace(Chr(34), "")
                様式23HF02WK(203, idx + cols) = recs2(32).TrimEnd.Replace(Chr(34), "")

            Loop
            ' A file with no lines gives back the slot added before the loop. With 5 rows stored,
            ' cols is 5 and the bound returns to 4. For a table created by this call, the bound
            ' becomes -1, leaving no rows.
            If idx < 0 Then ReDim Preserve 様式23HF02WK(300, cols - 1)
            fp.Close()

            ' True only when at least one line was read.
            If idx >= 0 Then
                基023F2国WKIN = True
            End If

            Exit Function

        Catch ex As Exception
            ' Errors from opening, parsing or resizing reach the caller with the method name in
            ' front of the message.
            Throw New Exception("基023F2国WKIN " & ex.Message, ex)

        Finally
            ' This runs on every path, including the Exit Function above and a thrown exception.
            If fp IsNot Nothing Then fp.Close()
        End Try

    End Function
    '"様式23準拠(平成29年改正対応)保存(ワーク)の道府県コード設定"

    Public Function 基023F2国WK_DIV(ByVal gDIV As String) As Boolean

        Dim i As Integer

        Try

            ' Rows tagged by an earlier load keep their value; only rows whose field 3 is still
            ' empty, or Nothing, take gDIV. The table must already exist, or GetLength fails and
            ' the wrapped exception is thrown.
            For i = 0 To 様式23HF02WK.GetLength(1) - 1
                If 様式23HF02WK(3, i) = "" Then
                    様式23HF02WK(3, i) = gDIV
                End If
            Next i

            基023F2国WK_DIV = True
        Catch ex As Exception
            Throw New Exception("基023F2国WK_DIV " & ex.Message, ex)

        Finally
        End Try

    End Function
    '"様式23準拠(平成29年改正対応)のユーザー取り込み後の展開(実テーブル)"

    Public Function 基023F2国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        Dim sSQL As String
        Dim I As Integer
        Dim J As Integer
        Dim K As String


        Dim work As String
        Dim delim As String

        Try
            基023F2国入 = False

            ' With no table loaded the method returns False. Otherwise it returns True or throws.
            If 様式23HF02WK Is Nothing Then
                基023F2国入 = False
                Exit Function
            End If

            sSQL = ""
            ' Rows are read until the first one with Nothing in field 0 or an empty field 1, so
            ' rows after such a gap are not written.
            For I = 0 To 様式23HF02WK.GetLength(1) - 1
                If 様式23HF02WK(0, I) Is Nothing Then
                    Exit For
                End If
                If 様式23HF02WK(1, I) = "" Then
                    Exit For
                End If
                K = 様式23HF02WK(0, I)

                ' A row is written only when ワーク参照2 returns 1 for the CONTL row that matches the
                ' year as eight yyyyMMdd digits and the row's two codes, and its field 3 tag
                ' equals 1. Under Option Strict Off the string tag is converted to a number, so a
                ' tag that does not convert throws. And evaluates both sides, so the lookup runs
                ' for every row. pﾈﾝﾄﾞ must parse as a date.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' " & "AND TCD=" & Val(様式23HF02WK(1, I)) & " AND HCD=" & Val(様式23HF02WK(2, I)), 0) = 1 And 様式23HF02WK(3, I) = 1 Then
                    ' work is empty, so H001 gets no leading comma, and every later column is
                    ' preceded by delim.
                    work = ""

                    work = ""
                    sSQL = ""
                    sSQL = sSQL & "UPDATE 様式23HF02"
                    sSQL = sSQL & "   SET "


                    sSQL = sSQL & work & "H001 = " & Val(様式23HF02WK(4, I))
                    delim = ","
                    ' H01001 to H01009 are written as quoted text from fields 5 to 13. 基023F2国WKIN
                    ' fills only fields 5 to 8, so H01005 to H01009 get empty strings. Because it
                    ' strips apostrophes, the text between the quotes holds none.
                    sSQL = sSQL & delim & "H01001 = '" & 様式23HF02WK(5, I) & "'"
                    delim = ","
                    sSQL = sSQL & delim & "H01002 = '" & 様式23HF02WK(6, I) & "'"
                    delim = ","
                    sSQL = sSQL & delim & "H01003 = '" & 様式23HF02WK(7, I) & "'"
                    delim = ","
                    sSQL = sSQL & delim & "H01004 = '" & 様式23HF02WK(8, I) & "'"
                    delim = ","
                    sSQL = sSQL & delim & "H01005 = '" & 様式23HF02WK(9, I) & "'"
                    delim = ","
                    sSQL = sSQL & delim & "H01006 = '" & 様式23HF02WK(10, I) & "'"
                    delim = ","
                    sSQL = sSQL & delim & "H01007 = '" & 様式23HF02WK(11, I) & "'"
                    delim = ","
                    sSQL = sSQL & delim & "H01008 = '" & 様式23HF02WK(12, I) & "'"
                    delim = ","
                    sSQL = sSQL & delim & "H01009 = '" & 様式23HF02WK(13, I) & "'"

                    delim = ","
                    ' Groups H055 to H060 take nine numeric fields each, in order from field 50 to
                    ' field 103. Group H05n starts at field 50 + 9*(n-55), so H05801 reads field
                    ' 77. Val gives 0 for an empty field, so the H055 group, fields 50 to 58, is
                    ' written as zeros for rows loaded by 基023F2国WKIN.
                    sSQL = sSQL & delim & "H05501 = " & Val(様式23HF02WK(50, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05502 = " & Val(様式23HF02WK(51, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05503 = " & Val(様式23HF02WK(52, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05504 = " & Val(様式23HF02WK(53, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05505 = " & Val(様式23HF02WK(54, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05506 = " & Val(様式23HF02WK(55, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05507 = " & Val(様式23HF02WK(56, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05508 = " & Val(様式23HF02WK(57, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05509 = " & Val(様式23HF02WK(58, I))

                    delim = ","
                    ' H05601 to H05604 read fields 59 to 62, which hold CSV fields 5, 11, 17 and
                    ' 23. H05605 to H05609 read fields 63 to 67, which the load leaves empty, so
                    ' they are written as 0.
                    sSQL = sSQL & delim & "H05601 = " & Val(様式23HF02WK(59, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05602 = " & Val(様式23HF02WK(60, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05603 = " & Val(様式23HF02WK(61, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05604 = " & Val(様式23HF02WK(62, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05605 = " & Val(様式23HF02WK(63, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05606 = " & Val(様式23HF02WK(64, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05607 = " & Val(様式23HF02WK(65, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05608 = " & Val(様式23HF02WK(66, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05609 = " & Val(様式23HF02WK(67, I))

                    delim = ","
                    sSQL = sSQL & delim & "H05701 = " & Val(様式23HF02WK(68, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05702 = " & Val(様式23HF02WK(69, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05703 = " & Val(様式23HF02WK(70, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05704 = " & Val(様式23HF02WK(71, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05705 = " & Val(様式23HF02WK(72, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05706 = " & Val(様式23HF02WK(73, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05707 = " & Val(様式23HF02WK(74, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05708 = " & Val(様式23HF02WK(75, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05709 = " & Val(様式23HF02WK(76, I))

                    delim = ","
                    sSQL = sSQL & delim & "H05801 = " & Val(様式23HF02WK(77, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05802 = " & Val(様式23HF02WK(78, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05803 = " & Val(様式23HF02WK(79, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05804 = " & Val(様式23HF02WK(80, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05805 = " & Val(様式23HF02WK(81, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05806 = " & Val(様式23HF02WK(82, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05807 = " & Val(様式23HF02WK(83, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05808 = " & Val(様式23HF02WK(84, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05809 = " & Val(様式23HF02WK(85, I))

                    delim = ","
                    sSQL = sSQL & delim & "H05901 = " & Val(様式23HF02WK(86, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05902 = " & Val(様式23HF02WK(87, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05903 = " & Val(様式23HF02WK(88, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05904 = " & Val(様式23HF02WK(89, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05905 = " & Val(様式23HF02WK(90, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05906 = " & Val(様式23HF02WK(91, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05907 = " & Val(様式23HF02WK(92, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05908 = " & Val(様式23HF02WK(93, I))
                    delim = ","
                    sSQL = sSQL & delim & "H05909 = " & Val(様式23HF02WK(94, I))

                    delim = ","
                    sSQL = sSQL & delim & "H06001 = " & Val(様式23HF02WK(95, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06002 = " & Val(様式23HF02WK(96, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06003 = " & Val(様式23HF02WK(97, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06004 = " & Val(様式23HF02WK(98, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06005 = " & Val(様式23HF02WK(99, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06006 = " & Val(様式23HF02WK(100, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06007 = " & Val(様式23HF02WK(101, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06008 = " & Val(様式23HF02WK(102, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06009 = " & Val(様式23HF02WK(103, I))

                    delim = ","
                    ' H06501 to H06509 read fields 140 to 148, which 基023F2国WKIN does not fill, so
                    ' they are written as 0 for its rows.
                    sSQL = sSQL & delim & "H06501 = " & Val(様式23HF02WK(140, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06502 = " & Val(様式23HF02WK(141, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06503 = " & Val(様式23HF02WK(142, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06504 = " & Val(様式23HF02WK(143, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06505 = " & Val(様式23HF02WK(144, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06506 = " & Val(様式23HF02WK(145, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06507 = " & Val(様式23HF02WK(146, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06508 = " & Val(様式23HF02WK(147, I))
                    delim = ","
                    sSQL = sSQL & delim & "H06509 = " & Val(様式23HF02WK(148, I))

                    delim = ","
                    ' The five totals come from fields 199 to 203, which hold CSV fields 28 to 32.
                    sSQL = sSQL & delim & "H056I = " & Val(様式23HF02WK(199, I))
                    delim = ","
                    sSQL = sSQL & delim & "H057I = " & Val(様式23HF02WK(200, I))
                    delim = ","
                    sSQL = sSQL & delim & "H058I = " & Val(様式23HF02WK(201, I))
                    delim = ","
                    sSQL = sSQL & delim & "H059I = " & Val(様式23HF02WK(202, I))
                    delim = ","
                    sSQL = sSQL & delim & "H060I = " & Val(様式23HF02WK(203, I))
                    delim = ","

                    sSQL = sSQL & " WHERE "
                    ' 年度 is matched on pﾈﾝﾄﾞ as passed, while the CONTL check above uses its
                    ' reparsed yyyyMMdd form. Both codes go through Val, so the text "07" matches
                    ' a stored 7.
                    sSQL = sSQL & "年度 = '" & pﾈﾝﾄﾞ & "'"
                    sSQL = sSQL & " AND 都道府県番号 = " & Val(様式23HF02WK(1, I))
                    sSQL = sSQL & " AND 保険者番号 = " & Val(様式23HF02WK(2, I))

                    ' Each qualifying row runs its own UPDATE through DBC.ExecuteSql5.
                    J = DBC.ExecuteSql5(sSQL)

                End If
            Next I

            基023F2国入 = True

        Catch ex As Exception
            ' Failures from the date parse, the lookup or the UPDATE are rethrown with the method
            ' name in front of the message.
            Throw New Exception("基023F2国入 " & ex.Message, ex)

        Finally
        End Try

    End Function
#End Region

End Class
