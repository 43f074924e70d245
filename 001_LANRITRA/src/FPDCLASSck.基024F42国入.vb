Imports System.IO
Imports System.Text
Partial Public Class FPDCLASSck


    ''' <summary>
    ''' Writes rows of 様式24HF042WK back to 様式24HF042 for year pﾈﾝﾄﾞ, one UPDATE per qualifying row.
    ''' The array is indexed (field, row), and fields 1 and 2 hold the prefecture and insurer
    ''' numbers that pick the table row. Returns False only when the array is Nothing, and True once
    ''' the scan ends.
    ''' </summary>
    Public Function 基024F42国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基024F42国入 = False
        ' Any exception, including a date that does not parse or a statement that fails, reaches
        ' the Catch. It is rethrown with the function name in front and the original as the inner
        ' exception.
        Try
            ' With no work array, the function exits with False before any SQL runs.
            If 様式24HF042WK Is Nothing Then
                Exit Function
            End If

            Dim wSQL As String = ""
            ' GetLength(1) is the row count, since rows are the second dimension.
            For I As Integer = 0 To 様式24HF042WK.GetLength(1) - 1
                ' The first row with no field 0 or an empty field 1 ends the scan, so later rows
                ' are never updated even if they hold data.
                If 様式24HF042WK(0, I) Is Nothing Then Exit For
                If 様式24HF042WK(1, I) = "" Then Exit For
                Dim wH11101 As String = 様式24HF042WK(0, I)
                ' CONTL is searched with pﾈﾝﾄﾞ in yyyyMMdd form, so "2020/04/01" becomes
                ' '20200401', and a value that is not a date throws. The update below matches 年度
                ' on pﾈﾝﾄﾞ as given. And does not short-circuit, so the lookup runs for every
                ' scanned row and field 3 is compared even when the lookup is not 1.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & Date.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "' AND TCD=" & Val(様式24HF042WK(1, I)) & " AND HCD=" & Val(様式24HF042WK(2, I)), 0) = 1 And 様式24HF042WK(3, I) = 1 Then
                    Dim wFLD As String = ""

                    wFLD = ""

                    ' The statement is rebuilt from empty for each row.
                    wSQL = ""
                    wSQL = wSQL & "UPDATE 様式24HF042"
                    wSQL = wSQL & "   SET "
                    ' wFLD is empty before the first column and a comma after it, so the SET list
                    ' has no leading comma. Val gives 0 for empty or non-numeric fields, so those
                    ' columns are overwritten with 0. It also stops at the first character it
                    ' cannot read, so "12abc" gives 12.
                    wSQL = wSQL & wFLD & "H11201 = " & Val(様式24HF042WK(18, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H11501 = " & Val(様式24HF042WK(19, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H11801 = " & Val(様式24HF042WK(20, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13101 = " & Val(様式24HF042WK(24, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22101 = " & Val(様式24HF042WK(25, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13201 = " & Val(様式24HF042WK(26, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13301 = " & Val(様式24HF042WK(27, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13401 = " & Val(様式24HF042WK(28, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22201 = " & Val(様式24HF042WK(29, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13501 = " & Val(様式24HF042WK(30, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13601 = " & Val(様式24HF042WK(31, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13701 = " & Val(様式24HF042WK(32, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22301 = " & Val(様式24HF042WK(33, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13801 = " & Val(様式24HF042WK(34, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13901 = " & Val(様式24HF042WK(35, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H14001 = " & Val(様式24HF042WK(36, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15201 = " & Val(様式24HF042WK(37, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15501 = " & Val(様式24HF042WK(38, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15801 = " & Val(様式24HF042WK(39, I))
                    wFLD = ","
                    ' Each numbered block reads array fields 39 higher than the block before. For
                    ' example, H11201 comes from field 18 and H11202 from field 57, and blocks 03
                    ' and 04 start at fields 96 and 135. Within each block the three fields after
                    ' the first three are skipped, such as 21 to 23 for block 01.
                    wSQL = wSQL & wFLD & "H11202 = " & Val(様式24HF042WK(57, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H11502 = " & Val(様式24HF042WK(58, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H11802 = " & Val(様式24HF042WK(59, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13102 = " & Val(様式24HF042WK(63, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22102 = " & Val(様式24HF042WK(64, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13202 = " & Val(様式24HF042WK(65, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13302 = " & Val(様式24HF042WK(66, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13402 = " & Val(様式24HF042WK(67, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22202 = " & Val(様式24HF042WK(68, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13502 = " & Val(様式24HF042WK(69, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13602 = " & Val(様式24HF042WK(70, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13702 = " & Val(様式24HF042WK(71, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22302 = " & Val(様式24HF042WK(72, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13802 = " & Val(様式24HF042WK(73, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13902 = " & Val(様式24HF042WK(74, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H14002 = " & Val(様式24HF042WK(75, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15202 = " & Val(様式24HF042WK(76, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15502 = " & Val(様式24HF042WK(77, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15802 = " & Val(様式24HF042WK(78, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H11203 = " & Val(様式24HF042WK(96, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H11503 = " & Val(様式24HF042WK(97, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H11803 = " & Val(様式24HF042WK(98, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13103 = " & Val(様式24HF042WK(102, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22103 = " & Val(様式24HF042WK(103, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13203 = " & Val(様式24HF042WK(104, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13303 = " & Val(様式24HF042WK(105, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13403 = " & Val(様式24HF042WK(106, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22203 = " & Val(様式24HF042WK(107, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13503 = " & Val(様式24HF042WK(108, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13603 = " & Val(様式24HF042WK(109, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13703 = " & Val(様式24HF042WK(110, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22303 = " & Val(様式24HF042WK(111, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13803 = " & Val(様式24HF042WK(112, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13903 = " & Val(様式24HF042WK(113, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H14003 = " & Val(様式24HF042WK(114, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15203 = " & Val(様式24HF042WK(115, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15503 = " & Val(様式24HF042WK(116, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15803 = " & Val(様式24HF042WK(117, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H11204 = " & Val(様式24HF042WK(135, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H11504 = " & Val(様式24HF042WK(136, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H11804 = " & Val(様式24HF042WK(137, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13104 = " & Val(様式24HF042WK(141, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22104 = " & Val(様式24HF042WK(142, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13204 = " & Val(様式24HF042WK(143, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13304 = " & Val(様式24HF042WK(144, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13404 = " & Val(様式24HF042WK(145, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22204 = " & Val(様式24HF042WK(146, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13504 = " & Val(様式24HF042WK(147, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13604 = " & Val(様式24HF042WK(148, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13704 = " & Val(様式24HF042WK(149, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H22304 = " & Val(様式24HF042WK(150, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13804 = " & Val(様式24HF042WK(151, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H13904 = " & Val(様式24HF042WK(152, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H14004 = " & Val(様式24HF042WK(153, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15204 = " & Val(様式24HF042WK(154, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15504 = " & Val(様式24HF042WK(155, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H15804 = " & Val(様式24HF042WK(156, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H112I = " & Val(様式24HF042WK(173, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H115I = " & Val(様式24HF042WK(174, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H118I = " & Val(様式24HF042WK(175, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H131I = " & Val(様式24HF042WK(179, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H221I = " & Val(様式24HF042WK(180, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H132I = " & Val(様式24HF042WK(181, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H133I = " & Val(様式24HF042WK(182, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H134I = " & Val(様式24HF042WK(183, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H222I = " & Val(様式24HF042WK(184, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H135I = " & Val(様式24HF042WK(185, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H136I = " & Val(様式24HF042WK(186, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H137I = " & Val(様式24HF042WK(187, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H223I = " & Val(様式24HF042WK(188, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H138I = " & Val(様式24HF042WK(189, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H139I = " & Val(様式24HF042WK(190, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H140I = " & Val(様式24HF042WK(191, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H152I = " & Val(様式24HF042WK(192, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H155I = " & Val(様式24HF042WK(193, I))
                    wFLD = ","
                    wSQL = wSQL & wFLD & "H158I = " & Val(様式24HF042WK(194, I))
                    wFLD = ","
                    ' The comma left in wFLD after the last column is never appended, because the
                    ' WHERE clause is added directly.
                    wSQL = wSQL & " WHERE "
                    ' Only the year is quoted, with its single quotes doubled. Prefecture and
                    ' insurer pass through Val, which gives 0 for text with no leading number.
                    wSQL = wSQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    wSQL = wSQL & " AND 都道府県番号 = " & Val(様式24HF042WK(1, I))
                    wSQL = wSQL & " AND 保険者番号 = " & Val(様式24HF042WK(2, I))

                    ' Each row's statement is executed as soon as it is built, before the next row
                    ' is examined.
                    Dim wRET As Integer = DBC.ExecuteSql5(wSQL)

                End If
            Next

            基024F42国入 = True

        Catch ex As Exception
            Throw New Exception("基024F42国入 " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Loads the comma-separated file gFILE as Shift-JIS (code page 932) and appends one column of
    ''' 様式24HF043WK per record, keeping columns already loaded. Every record, the first line
    ''' included, becomes a row. Returns False when the file is missing or has no records, and True
    ''' otherwise.
    ''' </summary>
    Public Function 基024F43国WKIN(ByVal gFILE As String) As Boolean
        基024F43国WKIN = False
        ' The parser is declared outside the Try so the Finally can close it.
        Dim objStreamReader As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try

            ' A missing file leaves the array exactly as it was.
            If Not System.IO.File.Exists(gFILE) Then
                Exit Function
            End If

            ' reccnt starts at -1, so the first record makes it 0. After the loop, -1 means the
            ' file had no records.
            Dim reccnt As Integer = -1
            Dim I As Integer = 0
            Dim MS932 As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            Dim wCsvFname As String = gFILE
            objStreamReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(wCsvFname, MS932)
            objStreamReader.TextFieldType = FileIO.FieldType.Delimited
            objStreamReader.SetDelimiters(",")

            If 様式24HF043WK Is Nothing Then
                ReDim 様式24HF043WK(300, 0)
                I = 0
            Else
                ReDim Preserve 様式24HF043WK(300, 様式24HF043WK.GetLength(1))
                I = 様式24HF043WK.GetLength(1) - 1
            End If

            While Not objStreamReader.EndOfData
                Dim sField() As String = objStreamReader.ReadFields()
                Dim strbuf() As String = Nothing
                ' ReDim strbuf(500) gives indices 0 to 500, but only 0 to 499 are filled. Fields
                ' past that are dropped, and missing fields become "", so short lines do not fail
                ' when they are copied below.
                ReDim strbuf(500)
                For j As Integer = 0 To 499
                    If j <= sField.Length - 1 Then
                        ' Commas, single quotes and semicolons are removed from every field.
                        strbuf(j) = sField(j).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        strbuf(j) = ""
                    End If
                Next
                ' CSV columns 1 and 2 go to fields 1 and 2, while every other copied column k goes
                ' to field k + 1, so column 20 lands in field 21. Each value is trimmed at the end
                ' and stripped of double quotes.
                reccnt = reccnt + 1
                ' The first record uses the slot added before the loop, and each later record
                ' grows the array by one column. ReDim Preserve copies the whole array each time.
                If reccnt > 0 Then
                    ReDim Preserve 様式24HF043WK(300, 様式24HF043WK.GetLength(1))
                End If
                ' The new column is cleared to "" first, so fields 0 and 3 are empty strings, not
                ' Nothing. 基024F43国入 stops only on a Nothing field 0, so these rows are scanned.
                ' It converts field 3 to Double, which fails on "", so 基024F43国WK_DIV must fill
                ' field 3 before that update runs.
                For j As Integer = 0 To 様式24HF043WK.GetLength(0) - 1
                    様式24HF043WK(j, reccnt + I) = ""
                Next
                様式24HF043WK(1, reccnt + I) = strbuf(1).TrimEnd.Replace("""", "")
                様式24HF043WK(2, reccnt + I) = strbuf(2).TrimEnd.Replace("""", "")
                様式24HF043WK(21, reccnt + I) = strbuf(20).TrimEnd.Replace("""", "")
                様式24HF043WK(22, reccnt + I) = strbuf(21).TrimEnd.Replace("""", "")
                様式24HF043WK(23, reccnt + I) = strbuf(22).TrimEnd.Replace("""", "")
                様式24HF043WK(40, reccnt + I) = strbuf(39).TrimEnd.Replace("""", "")
                様式24HF043WK(41, reccnt + I) = strbuf(40).TrimEnd.Replace("""", "")
                様式24HF043WK(42, reccnt + I) = strbuf(41).TrimEnd.Replace("""", "")
                様式24HF043WK(60, reccnt + I) = strbuf(59).TrimEnd.Replace("""", "")
                様式24HF043WK(61, reccnt + I) = strbuf(60).TrimEnd.Replace("""", "")
                様式24HF043WK(62, reccnt + I) = strbuf(61).TrimEnd.Replace("""", "")
                様式24HF043WK(79, reccnt + I) = strbuf(78).TrimEnd.Replace("""", "")
                様式24HF043WK(80, reccnt + I) = strbuf(79).TrimEnd.Replace("""", "")
                様式24HF043WK(81, reccnt + I) = strbuf(80).TrimEnd.Replace("""", "")
                様式24HF043WK(99, reccnt + I) = strbuf(98).TrimEnd.Replace("""", "")
                様式24HF043WK(100, reccnt + I) = strbuf(99).TrimEnd.Replace("""", "")
                様式24HF043WK(101, reccnt + I) = strbuf(100).TrimEnd.Replace("""", "")
                様式24HF043WK(118, reccnt + I) = strbuf(117).TrimEnd.Replace("""", "")
                様式24HF043WK(119, reccnt + I) = strbuf(118).TrimEnd.Replace("""", "")
                様式24HF043WK(120, reccnt + I) = strbuf(119).TrimEnd.Replace("""", "")
                様式24HF043WK(138, reccnt + I) = strbuf(137).TrimEnd.Replace("""", "")
                様式24HF043WK(139, reccnt + I) = strbuf(138).TrimEnd.Replace("""", "")
                様式24HF043WK(140, reccnt + I) = strbuf(139).TrimEnd.Replace("""", "")
                様式24HF043WK(157, reccnt + I) = strbuf(156).TrimEnd.Replace("""", "")
                様式24HF043WK(158, reccnt + I) = strbuf(157).TrimEnd.Replace("""", "")
                様式24HF043WK(159, reccnt + I) = strbuf(158).TrimEnd.Replace("""", "")
                様式24HF043WK(176, reccnt + I) = strbuf(175).TrimEnd.Replace("""", "")
                様式24HF043WK(177, reccnt + I) = strbuf(176).TrimEnd.Replace("""", "")
                様式24HF043WK(178, reccnt + I) = strbuf(177).TrimEnd.Replace("""", "")
                様式24HF043WK(195, reccnt + I) = strbuf(194).TrimEnd.Replace("""", "")
                様式24HF043WK(196, reccnt + I) = strbuf(195).TrimEnd.Replace("""", "")
                様式24HF043WK(197, reccnt + I) = strbuf(196).TrimEnd.Replace("""", "")

            End While
            If reccnt < 0 Then ReDim Preserve 様式24HF043WK(300, I - 1)
            objStreamReader.Close()
            If reccnt >= 0 Then
                基024F43国WKIN = True
            End If

        Catch ex As Exception
            Throw New Exception("基024F43国WKIN " & ex.Message, ex)
        Finally
            ' The Finally also closes the parser when reading throws.
            If objStreamReader IsNot Nothing Then objStreamReader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Sets field 3 to gDIV on each row of 様式24HF043WK where it is still "", and leaves rows that
    ''' already have a value alone. Called after each load, it tags only that file's rows. For
    ''' example, load file A and call it with "1", then load file B and call it with "0", and only
    ''' B's rows get "0". A Nothing array throws from GetLength, and the Catch rethrows it with the
    ''' function name.
    ''' </summary>
    Public Function 基024F43国WK_DIV(ByVal gDIV As String) As Boolean
        基024F43国WK_DIV = False
        Try
            For I As Integer = 0 To 様式24HF043WK.GetLength(1) - 1
                If 様式24HF043WK(3, I) = "" Then 様式24HF043WK(3, I) = gDIV
            Next
            基024F43国WK_DIV = True

        Catch ex As Exception
            Throw New Exception("基024F43国WK_DIV " & ex.Message, ex)
        End Try
    End Function

End Class
