' Loads a comma-separated Shift-JIS file into the class-level two-dimensional string table
' 様式24HF042WK, then lets a caller stamp a value into column 3 of its records. The table is indexed
' as (column, record). The first dimension is fixed at 0 to 300, and the second grows by one for
' each CSV line, so repeated loads append after earlier records. Each line's fields are cleaned
' and only selected ones are copied: columns 1 and 2 take fields 1 and 2, and later blocks put
' field n−1 into column n. 基024F42国WK_DIV must run after a load, because it walks the records the
' loader created and fills their still-empty column 3.
Imports System.Web
Imports System.Web.Optimization
Imports System.IO
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Web.UI.WebControls.WebControl
Imports System.Text
Imports LANRITRA.COMMON
Imports LANRITRA.FPDCLASS
Partial Public Class FPDCLASSck

#Region "##様式24HF042WK"

    '********************************************
    '様式24HF042WKデータセット用変数
    '********************************************

    '--------------------------------------
    ' 様式24HF042WK CSVファイル読込
    '--------------------------------------
    Public Function 基024F42国WKIN(ByVal gFILE As String) As Boolean
        ' Placed in front of any error message that the Catch block rethrows, so the caller can
        ' tell which loader failed.
        Const cFTN As String = "基024F42国WKIN"

        基024F42国WKIN = False

        ' Declared outside the Try so the Finally block can close it even when opening or parsing
        ' throws.
        Dim MyFile As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try

            ' A missing file returns False without touching the table, so any earlier records stay
            ' exactly as they were.
            If System.IO.File.Exists(gFILE) = False Then
                '処理終了
                Exit Function
            End If

            ' Count of CSV lines read so far, minus one. It stays -1 for an empty file, and that
            ' decides both the shrink after the loop and the return value.
            Dim Reccnt As Integer = -1
            ' Record index where this load starts writing. Each line goes to record Reccnt + wREC.
            Dim wREC As Integer = 0

            ' Code page 932 is the Windows Japanese Shift-JIS encoding, so the file's bytes are
            ' decoded as Shift-JIS text.
            Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

            MyFile = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, sjis)
            MyFile.TextFieldType = FileIO.FieldType.Delimited
            ' Fields are split on commas only. The parser's default quote handling lets a quoted
            ' field contain commas without being split.
            MyFile.SetDelimiters(",")

            ' Chooses where this load starts: record 0 for a table that is still unset, or one
            ' past the last existing record.
            If 様式24HF042WK Is Nothing Then
                ' ReDim Preserve on an unset array creates a table of 301 columns by one record,
                ' and that record receives the first line read.
                ReDim Preserve 様式24HF042WK(300, 0) '初期化
                wREC = 0
            Else
                ' Adds one slot after the existing records. With 5 existing records (0 to 4), the
                ' table grows to 6 and wREC becomes 5, so new rows are appended and never
                ' overwrite earlier ones. An empty file gives this slot back after the loop.
                ReDim Preserve 様式24HF042WK(300, 様式24HF042WK.GetLength(1)) '初期化
                wREC = 様式24HF042WK.GetLength(1) - 1
            End If

            Dim CSVLine() As String
            Dim CSVWk() As String

            ' Each pass turns one CSV line into one record. The parser skips blank lines, so they
            ' add no records.
            While Not MyFile.EndOfData
                CSVLine = MyFile.ReadFields()
                CSVWk = Nothing

                '行の初期化
                ReDim CSVWk(500)
                ' Copies the line into a fixed buffer so the index reads below never run past the
                ' end of a short line. Missing fields become empty strings, and fields after index
                ' 499 are dropped.
                For kk = 0 To 499
                    If kk <= CSVLine.Length - 1 Then
                        ' Commas, single quotes and semicolons are removed from every field, so a
                        ' quoted value such as 1,200 is stored as 1200.
                        CSVWk(kk) = CSVLine(kk).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        CSVWk(kk) = ""
                    End If
                Next

                ' The first line (Reccnt 0) fills the slot prepared before the loop, and each
                ' later line adds one record first. With wREC 5, successive lines land in records
                ' 5, 6, 7 and so on.
                Reccnt = Reccnt + 1

                'データリサイズ
                If Reccnt > 0 Then
                    ReDim Preserve 様式24HF042WK(300, 様式24HF042WK.GetLength(1)) '初期化
                End If

                ' Clears all 301 columns of the new record to empty strings, so the columns that
                ' are not copied below read as "" rather than Nothing. Column 3 is one of them,
                ' which is what the _DIV method looks for. In the copies that follow, trailing
                ' whitespace and any remaining double quotes are removed, and field 0 is never
                ' stored.
                For jj As Integer = 0 To 様式24HF042WK.GetLength(0) - 1
                    様式24HF042WK(jj, Reccnt + wREC) = ""

                Next

                様式24HF042WK(1, Reccnt + wREC) = CSVWk(1).TrimEnd.Replace("""", "")
                様式24HF042WK(2, Reccnt + wREC) = CSVWk(2).TrimEnd.Replace("""", "")
                様式24HF042WK(18, Reccnt + wREC) = CSVWk(17).TrimEnd.Replace("""", "")
                様式24HF042WK(19, Reccnt + wREC) = CSVWk(18).TrimEnd.Replace("""", "")
                様式24HF042WK(20, Reccnt + wREC) = CSVWk(19).TrimEnd.Replace("""", "")
                様式24HF042WK(24, Reccnt + wREC) = CSVWk(23).TrimEnd.Replace("""", "")
                様式24HF042WK(25, Reccnt + wREC) = CSVWk(24).TrimEnd.Replace("""", "")
                様式24HF042WK(26, Reccnt + wREC) = CSVWk(25).TrimEnd.Replace("""", "")
                様式24HF042WK(27, Reccnt + wREC) = CSVWk(26).TrimEnd.Replace("""", "")
                様式24HF042WK(28, Reccnt + wREC) = CSVWk(27).TrimEnd.Replace("""", "")
                様式24HF042WK(29, Reccnt + wREC) = CSVWk(28).TrimEnd.Replace("""", "")
                様式24HF042WK(30, Reccnt + wREC) = CSVWk(29).TrimEnd.Replace("""", "")
                様式24HF042WK(31, Reccnt + wREC) = CSVWk(30).TrimEnd.Replace("""", "")
                様式24HF042WK(32, Reccnt + wREC) = CSVWk(31).TrimEnd.Replace("""", "")
                様式24HF042WK(33, Reccnt + wREC) = CSVWk(32).TrimEnd.Replace("""", "")
                様式24HF042WK(34, Reccnt + wREC) = CSVWk(33).TrimEnd.Replace("""", "")
                様式24HF042WK(35, Reccnt + wREC) = CSVWk(34).TrimEnd.Replace("""", "")
                様式24HF042WK(36, Reccnt + wREC) = CSVWk(35).TrimEnd.Replace("""", "")
                様式24HF042WK(37, Reccnt + wREC) = CSVWk(36).TrimEnd.Replace("""", "")
                様式24HF042WK(38, Reccnt + wREC) = CSVWk(37).TrimEnd.Replace("""", "")
                様式24HF042WK(39, Reccnt + wREC) = CSVWk(38).TrimEnd.Replace("""", "")


                様式24HF042WK(57, Reccnt + wREC) = CSVWk(56).TrimEnd.Replace("""", "")
                様式24HF042WK(58, Reccnt + wREC) = CSVWk(57).TrimEnd.Replace("""", "")
                様式24HF042WK(59, Reccnt + wREC) = CSVWk(58).TrimEnd.Replace("""", "")
                様式24HF042WK(63, Reccnt + wREC) = CSVWk(62).TrimEnd.Replace("""", "")
                様式24HF042WK(64, Reccnt + wREC) = CSVWk(63).TrimEnd.Replace("""", "")
                様式24HF042WK(65, Reccnt + wREC) = CSVWk(64).TrimEnd.Replace("""", "")
                様式24HF042WK(66, Reccnt + wREC) = CSVWk(65).TrimEnd.Replace("""", "")
                様式24HF042WK(67, Reccnt + wREC) = CSVWk(66).TrimEnd.Replace("""", "")
                様式24HF042WK(68, Reccnt + wREC) = CSVWk(67).TrimEnd.Replace("""", "")
                様式24HF042WK(69, Reccnt + wREC) = CSVWk(68).TrimEnd.Replace("""", "")
                様式24HF042WK(70, Reccnt + wREC) = CSVWk(69).TrimEnd.Replace("""", "")
                様式24HF042WK(71, Reccnt + wREC) = CSVWk(70).TrimEnd.Replace("""", "")
                様式24HF042WK(72, Reccnt + wREC) = CSVWk(71).TrimEnd.Replace("""", "")
                様式24HF042WK(73, Reccnt + wREC) = CSVWk(72).TrimEnd.Replace("""", "")
                様式24HF042WK(74, Reccnt + wREC) = CSVWk(73).TrimEnd.Replace("""", "")
                様式24HF042WK(75, Reccnt + wREC) = CSVWk(74).TrimEnd.Replace("""", "")
                様式24HF042WK(76, Reccnt + wREC) = CSVWk(75).TrimEnd.Replace("""", "")
                様式24HF042WK(77, Reccnt + wREC) = CSVWk(76).TrimEnd.Replace("""", "")
                様式24HF042WK(78, Reccnt + wREC) = CSVWk(77).TrimEnd.Replace("""", "")

                様式24HF042WK(96, Reccnt + wREC) = CSVWk(95).TrimEnd.Replace("""", "")
                様式24HF042WK(97, Reccnt + wREC) = CSVWk(96).TrimEnd.Replace("""", "")
                様式24HF042WK(98, Reccnt + wREC) = CSVWk(97).TrimEnd.Replace("""", "")
                様式24HF042WK(102, Reccnt + wREC) = CSVWk(101).TrimEnd.Replace("""", "")
                様式24HF042WK(103, Reccnt + wREC) = CSVWk(102).TrimEnd.Replace("""", "")
                様式24HF042WK(104, Reccnt + wREC) = CSVWk(103).TrimEnd.Replace("""", "")
                様式24HF042WK(105, Reccnt + wREC) = CSVWk(104).TrimEnd.Replace("""", "")
                様式24HF042WK(106, Reccnt + wREC) = CSVWk(105).TrimEnd.Replace("""", "")
                様式24HF042WK(107, Reccnt + wREC) = CSVWk(106).TrimEnd.Replace("""", "")
                様式24HF042WK(108, Reccnt + wREC) = CSVWk(107).TrimEnd.Replace("""", "")
                様式24HF042WK(109, Reccnt + wREC) = CSVWk(108).TrimEnd.Replace("""", "")
                様式24HF042WK(110, Reccnt + wREC) = CSVWk(109).TrimEnd.Replace("""", "")
                様式24HF042WK(111, Reccnt + wREC) = CSVWk(110).TrimEnd.Replace("""", "")
                様式24HF042WK(112, Reccnt + wREC) = CSVWk(111).TrimEnd.Replace("""", "")
                様式24HF042WK(113, Reccnt + wREC) = CSVWk(112).TrimEnd.Replace("""", "")
                様式24HF042WK(114, Reccnt + wREC) = CSVWk(113).TrimEnd.Replace("""", "")
                様式24HF042WK(115, Reccnt + wREC) = CSVWk(114).TrimEnd.Replace("""", "")
                様式24HF042WK(116, Reccnt + wREC) = CSVWk(115).TrimEnd.Replace("""", "")
                様式24HF042WK(117, Reccnt + wREC) = CSVWk(116).TrimEnd.Replace("""", "")


                様式24HF042WK(135, Reccnt + wREC) = CSVWk(134).TrimEnd.Replace("""", "")
                様式24HF042WK(136, Reccnt + wREC) = CSVWk(135).TrimEnd.Replace("""", "")
                様式24HF042WK(137, Reccnt + wREC) = CSVWk(136).TrimEnd.Replace("""", "")
                様式24HF042WK(141, Reccnt + wREC) = CSVWk(140).TrimEnd.Replace("""", "")
                様式24HF042WK(142, Reccnt + wREC) = CSVWk(141).TrimEnd.Replace("""", "")
                様式24HF042WK(143, Reccnt + wREC) = CSVWk(142).TrimEnd.Replace("""", "")
                様式24HF042WK(144, Reccnt + wREC) = CSVWk(143).TrimEnd.Replace("""", "")
                様式24HF042WK(145, Reccnt + wREC) = CSVWk(144).TrimEnd.Replace("""", "")
                様式24HF042WK(146, Reccnt + wREC) = CSVWk(145).TrimEnd.Replace("""", "")
                様式24HF042WK(147, Reccnt + wREC) = CSVWk(146).TrimEnd.Replace("""", "")
                様式24HF042WK(148, Reccnt + wREC) = CSVWk(147).TrimEnd.Replace("""", "")
                様式24HF042WK(149, Reccnt + wREC) = CSVWk(148).TrimEnd.Replace("""", "")
                様式24HF042WK(150, Reccnt + wREC) = CSVWk(149).TrimEnd.Replace("""", "")
                様式24HF042WK(151, Reccnt + wREC) = CSVWk(150).TrimEnd.Replace("""", "")
                様式24HF042WK(152, Reccnt + wREC) = CSVWk(151).TrimEnd.Replace("""", "")
                様式24HF042WK(153, Reccnt + wREC) = CSVWk(152).TrimEnd.Replace("""", "")
                様式24HF042WK(154, Reccnt + wREC) = CSVWk(153).TrimEnd.Replace("""", "")
                様式24HF042WK(155, Reccnt + wREC) = CSVWk(154).TrimEnd.Replace("""", "")
                様式24HF042WK(156, Reccnt + wREC) = CSVWk(155).TrimEnd.Replace("""", "")

                様式24HF042WK(173, Reccnt + wREC) = CSVWk(172).TrimEnd.Replace("""", "")
                様式24HF042WK(174, Reccnt + wREC) = CSVWk(173).TrimEnd.Replace("""", "")
                様式24HF042WK(175, Reccnt + wREC) = CSVWk(174).TrimEnd.Replace("""", "")
                様式24HF042WK(179, Reccnt + wREC) = CSVWk(178).TrimEnd.Replace("""", "")
                様式24HF042WK(180, Reccnt + wREC) = CSVWk(179).TrimEnd.Replace("""", "")
                様式24HF042WK(181, Reccnt + wREC) = CSVWk(180).TrimEnd.Replace("""", "")
                様式24HF042WK(182, Reccnt + wREC) = CSVWk(181).TrimEnd.Replace("""", "")
                様式24HF042WK(183, Reccnt + wREC) = CSVWk(182).TrimEnd.Replace("""", "")
                様式24HF042WK(184, Reccnt + wREC) = CSVWk(183).TrimEnd.Replace("""", "")
                様式24HF042WK(185, Reccnt + wREC) = CSVWk(184).TrimEnd.Replace("""", "")
                様式24HF042WK(186, Reccnt + wREC) = CSVWk(185).TrimEnd.Replace("""", "")
                様式24HF042WK(187, Reccnt + wREC) = CSVWk(186).TrimEnd.Replace("""", "")
                様式24HF042WK(188, Reccnt + wREC) = CSVWk(187).TrimEnd.Replace("""", "")
                様式24HF042WK(189, Reccnt + wREC) = CSVWk(188).TrimEnd.Replace("""", "")
                様式24HF042WK(190, Reccnt + wREC) = CSVWk(189).TrimEnd.Replace("""", "")
                様式24HF042WK(191, Reccnt + wREC) = CSVWk(190).TrimEnd.Replace("""", "")
                様式24HF042WK(192, Reccnt + wREC) = CSVWk(191).TrimEnd.Replace("""", "")
                様式24HF042WK(193, Reccnt + wREC) = CSVWk(192).TrimEnd.Replace("""", "")
                様式24HF042WK(194, Reccnt + wREC) = CSVWk(193).TrimEnd.Replace("""", "")

            End While

            ' With no lines read, the slot added before the loop is taken back, leaving wREC
            ' records. A table that started unset therefore ends with zero records instead of one
            ' blank record.
            If Reccnt < 0 Then ReDim Preserve 様式24HF042WK(300, wREC - 1)
            ' Closes the parser on the normal path. The Finally block closes it again on every
            ' exit, including errors.
            MyFile.Close()

            ' Returns True only when at least one line was stored. A missing or empty file returns
            ' False.
            If Reccnt >= 0 Then
                基024F42国WKIN = True
            End If


        Catch ex As Exception
            ' Rethrows with the function name in front of the message and keeps the original
            ' exception as the inner exception, so the first failure's stack trace is not lost.
            Throw New Exception(cFTN & " " & ex.Message, ex)
        Finally
            ' Also runs on the early Exit Function for a missing file. In that case the parser was
            ' never created and is still Nothing, so this check skips the Close.
            If MyFile IsNot Nothing Then
                MyFile.Close()
            End If
        End Try

    End Function

    '--------------------------------------
    ' 様式24HF042WK 部数指定
    '--------------------------------------
    Public Function 基024F42国WK_DIV(ByVal gDIV As String) As Boolean

        基024F42国WK_DIV = False
        Try
            Dim ix As Integer

            ' Walks every record in the table, not only those from the latest load, so records
            ' from earlier loads whose column 3 is still empty also receive gDIV. If the table is
            ' still unset, GetLength throws, and the Catch below rewraps that error.
            For ix = 0 To 様式24HF042WK.GetLength(1) - 1

                ' Only an empty column 3 is filled, and a value already there is kept. Calling
                ' with "1" and then "2" leaves "1" in every record that existed at the first call.
                If 様式24HF042WK(3, ix) = "" Then
                    様式24HF042WK(3, ix) = gDIV
                End If


            Next

            基024F42国WK_DIV = True

        Catch ex As Exception
            ' Wraps errors the same way as the loader: the function name goes in front of the
            ' message and the original exception is kept as the inner exception.
            Throw New Exception("基024F42国WK_DIV " & ex.Message, ex)

        End Try

    End Function


#End Region


#Region "基本情報ハードコピー"


#End Region


End Class
