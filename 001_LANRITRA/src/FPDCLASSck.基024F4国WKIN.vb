' Loads comma-separated lines from a code page 932 text file into the shared two-dimensional
' string array 様式24HF04WK, one column per line with slots 0 to 300, then writes selected slots to
' the 様式24HF04 table as UPDATE statements. Each call of 基024F4国WKIN appends its columns after any
' already held, so several files can be gathered before the database step. 基024F4国WK_DIV should
' run after each load and before 基024F4国入: it fills slot 3, which the loader leaves empty, and
' 基024F4国入 converts that slot with CDbl for every row it reaches. 基024F4国入 then checks each row
' against the CONTL work lookup and updates the row matching 年度, 都道府県番号 and 保険者番号.
Option Strict Off
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck
#Region "    基本情報４国時WK DIM "

#End Region
#Region " 基本情報４国時WK IN"
    ''' <summary>
    ''' Appends one array column per line of gFILE; any failure while reading is rethrown with the
    ''' method name prefixed to the message.
    ''' </summary>
    Public Function 基024F4国WKIN(ByVal gFILE As String) As Boolean
        基024F4国WKIN = False
        Dim headCsv As TextFieldParser = Nothing
        Try

            ' A missing file leaves the array exactly as it was.
            If System.IO.File.Exists(gFILE) = False Then
                Exit Function
            End If

            ' MAX counts the lines read in this call, starting at -1 so the first line gets offset
            ' 0; DBL is the column where this call's first line goes, so each line lands in column
            ' MAX + DBL.
            Dim MAX As Integer = -1
            Dim DBL As Integer = 0
            ' Code page 932 is used for decoding the whole file; bytes in another encoding are not
            ' detected.
            Dim aa As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            headCsv = New TextFieldParser(gFILE, aa)

            headCsv.TextFieldType = FieldType.Delimited
            headCsv.SetDelimiters(",") '区切り文字を指定

            If 様式24HF04WK Is Nothing Then
                ' A fresh array gets slots 0 to 300 and a single column 0, reserved for the first
                ' line.
                ReDim 様式24HF04WK(300, 0)
                DBL = 0
            Else
                ' One column is appended now and DBL becomes the old column count. Example: an
                ' array with 5 columns (0 to 4) is grown to upper bound 5, so GetLength(1) is 6
                ' and DBL is 5, the first free column.
                ReDim Preserve 様式24HF04WK(300, 様式24HF04WK.GetLength(1))
                DBL = 様式24HF04WK.GetLength(1) - 1
            End If

            Dim pSTR() As String
            Dim wDATA() As String

            Do While Not headCsv.EndOfData '行終わりまでループする。

                ' ReadFields splits the line on commas and honours quoted fields; a line it cannot
                ' parse throws MalformedLineException, which the Catch below rethrows.
                pSTR = headCsv.ReadFields()

                Dim i As Integer

                wDATA = Nothing
                ' wDATA has 501 entries and the loop fills 0 to 499, so short lines are padded
                ' with empty strings and the fixed indexes read below (up to 171) never go out of
                ' range; fields beyond index 499 are dropped.
                ReDim wDATA(500)
                For i = 0 To 499

                    If i <= pSTR.Length - 1 Then
                        ' Commas, single quotes and semicolons are stripped from every field
                        ' before it is stored.
                        wDATA(i) = pSTR(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        wDATA(i) = ""
                    End If

                Next i

                ''ﾃﾞｰﾀｾｯﾄ
                MAX = MAX + 1
                ' The first line reuses the column reserved before the loop; every later line
                ' grows the array by one column. Continuing the example, the second line (MAX 1)
                ' grows it to 7 columns and is written to column 6.
                If MAX > 0 Then
                    ' ReDim Preserve may change only the last dimension, so the slot count is kept
                    ' from GetLength(0) and the upper bound is set to the current column count,
                    ' adding exactly one column.
                    ReDim Preserve 様式24HF04WK(様式24HF04WK.GetLength(0) - 1, 様式24HF04WK.GetLength(1))
                End If
                ' All 301 slots of the new column start as "" rather than Nothing, so these rows
                ' pass the slot-0 check in 基024F4国入. Slots 1 and 2 then take fields 1 and 2; every
                ' other copied slot is one above its field index, in blocks of fields 3–16, 42–55,
                ' 81–94, 120–133 and 159–171, so field 0 is never read and slot 3 stays empty.
                ' Each value has trailing white space removed (TrimEnd with an empty array) and
                ' double quotes deleted.
                For i = 0 To 様式24HF04WK.GetLength(0) - 1
                    様式24HF04WK(i, MAX + DBL) = ""
                Next

                ''都道府県番号
                様式24HF04WK(1, MAX + DBL) = wDATA(1).TrimEnd(New Char() {}).Replace("""", "") '県番号
                ''保険者番号
                様式24HF04WK(2, MAX + DBL) = wDATA(2).TrimEnd(New Char() {}).Replace("""", "") '保険者番号
                様式24HF04WK(4, MAX + DBL) = wDATA(3).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(5, MAX + DBL) = wDATA(4).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(6, MAX + DBL) = wDATA(5).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(7, MAX + DBL) = wDATA(6).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(8, MAX + DBL) = wDATA(7).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(9, MAX + DBL) = wDATA(8).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(10, MAX + DBL) = wDATA(9).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(11, MAX + DBL) = wDATA(10).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(12, MAX + DBL) = wDATA(11).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(13, MAX + DBL) = wDATA(12).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(14, MAX + DBL) = wDATA(13).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(15, MAX + DBL) = wDATA(14).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(16, MAX + DBL) = wDATA(15).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(17, MAX + DBL) = wDATA(16).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(43, MAX + DBL) = wDATA(42).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(44, MAX + DBL) = wDATA(43).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(45, MAX + DBL) = wDATA(44).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(46, MAX + DBL) = wDATA(45).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(47, MAX + DBL) = wDATA(46).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(48, MAX + DBL) = wDATA(47).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(49, MAX + DBL) = wDATA(48).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(50, MAX + DBL) = wDATA(49).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(51, MAX + DBL) = wDATA(50).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(52, MAX + DBL) = wDATA(51).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(53, MAX + DBL) = wDATA(52).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(54, MAX + DBL) = wDATA(53).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(55, MAX + DBL) = wDATA(54).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(56, MAX + DBL) = wDATA(55).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(82, MAX + DBL) = wDATA(81).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(83, MAX + DBL) = wDATA(82).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(84, MAX + DBL) = wDATA(83).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(85, MAX + DBL) = wDATA(84).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(86, MAX + DBL) = wDATA(85).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(87, MAX + DBL) = wDATA(86).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(88, MAX + DBL) = wDATA(87).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(89, MAX + DBL) = wDATA(88).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(90, MAX + DBL) = wDATA(89).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(91, MAX + DBL) = wDATA(90).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(92, MAX + DBL) = wDATA(91).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(93, MAX + DBL) = wDATA(92).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(94, MAX + DBL) = wDATA(93).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(95, MAX + DBL) = wDATA(94).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(121, MAX + DBL) = wDATA(120).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(122, MAX + DBL) = wDATA(121).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(123, MAX + DBL) = wDATA(122).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(124, MAX + DBL) = wDATA(123).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(125, MAX + DBL) = wDATA(124).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(126, MAX + DBL) = wDATA(125).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(127, MAX + DBL) = wDATA(126).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(128, MAX + DBL) = wDATA(127).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(129, MAX + DBL) = wDATA(128).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(130, MAX + DBL) = wDATA(129).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(131, MAX + DBL) = wDATA(130).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(132, MAX + DBL) = wDATA(131).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(133, MAX + DBL) = wDATA(132).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(134, MAX + DBL) = wDATA(133).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(160, MAX + DBL) = wDATA(159).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(161, MAX + DBL) = wDATA(160).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(162, MAX + DBL) = wDATA(161).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(163, MAX + DBL) = wDATA(162).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(164, MAX + DBL) = wDATA(163).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(165, MAX + DBL) = wDATA(164).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(166, MAX + DBL) = wDATA(165).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(167, MAX + DBL) = wDATA(166).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(168, MAX + DBL) = wDATA(167).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(169, MAX + DBL) = wDATA(168).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(170, MAX + DBL) = wDATA(169).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(171, MAX + DBL) = wDATA(170).TrimEnd(New Char() {}).Replace("""", "")
                様式24HF04WK(172, MAX + DBL) = wDATA(171).TrimEnd(New Char() {}).Replace("""", "")

            Loop
            ' Closing here releases the file before the result is decided; the Finally block
            ' closes the parser again on every path.
            headCsv.Close()
            ' Returns True only if at least one CSV line was read. A missing file returns False
            ' without throwing.
            ' An empty file gives back the column added above.
            If MAX >= 0 Then
                基024F4国WKIN = True
            Else
                ' When the array was Nothing at the start, DBL is 0 and this leaves an array with
                ' zero columns rather than Nothing.
                ReDim Preserve 様式24HF04WK(300, DBL - 1)
            End If

        Catch ex As Exception
            ' The original exception is kept as InnerException, so the parser's or runtime's own
            ' details stay available to callers.
            Throw New Exception("基024F4国WKIN " & ex.Message, ex)

        Finally
            If headCsv IsNot Nothing Then
                headCsv.Close()
            End If

        End Try
    End Function
    ''' <summary>
    ''' Stamps gDIV into slot 3 of every column whose slot 3 is still empty. Since the loader leaves
    ''' slot 3 empty only in the columns it has just added, calling this right after each load tags
    ''' that file's rows with its own value and leaves earlier rows alone. A Nothing array makes
    ''' GetLength throw, which is rethrown with the method name.
    ''' </summary>
    Public Function 基024F4国WK_DIV(ByVal gDIV As String) As Boolean
        基024F4国WK_DIV = False
        Try
            Dim i As Integer

            For i = 0 To 様式24HF04WK.GetLength(1) - 1
                If 様式24HF04WK(3, i) = "" Then
                    様式24HF04WK(3, i) = gDIV
                End If
            Next
            Return True

        Catch ex As Exception
            Throw New Exception("基024F4国WK_DIV " & ex.Message, ex)

        End Try

    End Function
#End Region
#Region " 基本情報４国時 INSERT "
    ''' <summary>
    ''' Walks the columns in order and, for each row that passes the CONTL check and has slot 3
    ''' equal to 1, runs one UPDATE on 様式24HF04 keyed by 年度, 都道府県番号 and 保険者番号. Rows that fail the
    ''' check are skipped, not inserted. Returns True whatever the execute calls return.
    ''' </summary>
    Public Function 基024F4国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        基024F4国入 = False
        Try
            ' An array never loaded returns False; an array left with zero columns by an empty
            ' load skips the loop and returns True.
            If 様式24HF04WK Is Nothing Then
                Exit Function
            End If

            Dim SQL As String = ""

            Dim i As Integer
            For i = 0 To 様式24HF04WK.GetLength(1) - 1
                ' The scan stops at the first column whose slot 0 is Nothing or slot 1 is empty,
                ' so columns after it are not processed even if they hold data.
                If 様式24HF04WK(0, i) Is Nothing Then
                    Exit For
                End If
                If 様式24HF04WK(1, i) = "" Then
                    Exit For
                End If

                Dim mSeqNo As String = 様式24HF04WK(0, i)
                ' pﾈﾝﾄﾞ must parse as a date, otherwise the whole run fails; the lookup uses it
                ' reformatted as yyyyMMdd, while the UPDATE below filters 年度 on the string exactly
                ' as passed.
                Dim s As String = DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd")

                ' VB And does not short-circuit, so CDbl of slot 3 is evaluated for every row
                ' reached; an empty slot 3 (no 基024F4国WK_DIV call) throws and ends the run. The
                ' lookup result must equal 1. Val reads the leading number of slots 1 and 2 and
                ' gives 0 for text with none, e.g. Val("13") is 13 and Val("") is 0.
                If CDbl(ワーク参照2("CONTL", "SEL", "NENDO='" & s & "' AND TCD=" & Val(様式24HF04WK(1, i)) & " AND HCD=" & Val(様式24HF04WK(2, i)), 0)) = 1 And CDbl(様式24HF04WK(3, i)) = 1 Then
                    Dim C2ND As String

                    ' C2ND is empty for the first SET item and a comma for each later one, so the
                    ' list has no leading comma; the comma left after the last item is never used
                    ' because WHERE follows.
                    C2ND = ""
                    SQL = ""
                    SQL = SQL & "UPDATE 様式24HF04"
                    SQL = SQL & "   SET "
                    ' The text columns H0100n have single quotes doubled for the SQL literal;
                    ' numeric columns go through Val, so an empty slot is written as 0.
                    SQL = SQL & C2ND & "H01001 = '" & 様式24HF04WK(4, i).Replace("'", "''") & "'"
                    C2ND = ","
                    SQL = SQL & C2ND & "H09101 = " & Val(様式24HF04WK(5, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21101 = " & Val(様式24HF04WK(6, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09201 = " & Val(様式24HF04WK(7, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09301 = " & Val(様式24HF04WK(8, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09401 = " & Val(様式24HF04WK(9, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21201 = " & Val(様式24HF04WK(10, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09501 = " & Val(様式24HF04WK(11, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09601 = " & Val(様式24HF04WK(12, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09701 = " & Val(様式24HF04WK(13, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21301 = " & Val(様式24HF04WK(14, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09801 = " & Val(様式24HF04WK(15, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09901 = " & Val(様式24HF04WK(16, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H10001 = " & Val(様式24HF04WK(17, i))
                    C2ND = ","
                    ' Block 02 uses slots 43 to 56 in the same order as slots 4 to 17; blocks 03
                    ' and 04 start at slots 82 and 121, each 39 slots further on.
                    SQL = SQL & C2ND & "H01002 = '" & 様式24HF04WK(43, i).Replace("'", "''") & "'"
                    C2ND = ","
                    SQL = SQL & C2ND & "H09102 = " & Val(様式24HF04WK(44, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21102 = " & Val(様式24HF04WK(45, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09202 = " & Val(様式24HF04WK(46, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09302 = " & Val(様式24HF04WK(47, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09402 = " & Val(様式24HF04WK(48, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21202 = " & Val(様式24HF04WK(49, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09502 = " & Val(様式24HF04WK(50, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09602 = " & Val(様式24HF04WK(51, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09702 = " & Val(様式24HF04WK(52, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21302 = " & Val(様式24HF04WK(53, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09802 = " & Val(様式24HF04WK(54, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09902 = " & Val(様式24HF04WK(55, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H10002 = " & Val(様式24HF04WK(56, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H01003 = '" & 様式24HF04WK(82, i).Replace("'", "''") & "'"
                    C2ND = ","
                    SQL = SQL & C2ND & "H09103 = " & Val(様式24HF04WK(83, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21103 = " & Val(様式24HF04WK(84, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09203 = " & Val(様式24HF04WK(85, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09303 = " & Val(様式24HF04WK(86, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09403 = " & Val(様式24HF04WK(87, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21203 = " & Val(様式24HF04WK(88, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09503 = " & Val(様式24HF04WK(89, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09603 = " & Val(様式24HF04WK(90, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09703 = " & Val(様式24HF04WK(91, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21303 = " & Val(様式24HF04WK(92, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09803 = " & Val(様式24HF04WK(93, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09903 = " & Val(様式24HF04WK(94, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H10003 = " & Val(様式24HF04WK(95, i))
                    C2ND = ","

                    SQL = SQL & C2ND & "H01004 = '" & 様式24HF04WK(121, i).Replace("'", "''") & "'"
                    C2ND = ","
                    SQL = SQL & C2ND & "H09104 = " & Val(様式24HF04WK(122, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21104 = " & Val(様式24HF04WK(123, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09204 = " & Val(様式24HF04WK(124, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09304 = " & Val(様式24HF04WK(125, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09404 = " & Val(様式24HF04WK(126, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21204 = " & Val(様式24HF04WK(127, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09504 = " & Val(様式24HF04WK(128, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09604 = " & Val(様式24HF04WK(129, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09704 = " & Val(様式24HF04WK(130, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H21304 = " & Val(様式24HF04WK(131, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09804 = " & Val(様式24HF04WK(132, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H09904 = " & Val(様式24HF04WK(133, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H10004 = " & Val(様式24HF04WK(134, i))
                    C2ND = ","

                    SQL = SQL & C2ND & "H091I = " & Val(様式24HF04WK(160, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H211I = " & Val(様式24HF04WK(161, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H092I = " & Val(様式24HF04WK(162, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H093I = " & Val(様式24HF04WK(163, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H094I = " & Val(様式24HF04WK(164, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H212I = " & Val(様式24HF04WK(165, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H095I = " & Val(様式24HF04WK(166, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H096I = " & Val(様式24HF04WK(167, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H097I = " & Val(様式24HF04WK(168, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H213I = " & Val(様式24HF04WK(169, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H098I = " & Val(様式24HF04WK(170, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H099I = " & Val(様式24HF04WK(171, i))
                    C2ND = ","
                    SQL = SQL & C2ND & "H100I = " & Val(様式24HF04WK(172, i))
                    C2ND = ","

                    ' If no table row matches the year and the two numeric keys from slots 1 and
                    ' 2, the statement changes nothing and the loop goes on.
                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    SQL = SQL & " AND 都道府県番号 = " & Val(様式24HF04WK(1, i))
                    SQL = SQL & " AND 保険者番号 = " & Val(様式24HF04WK(2, i))
                    ' Each qualifying row is executed as its own statement before the next row is
                    ' examined, so an exception here ends the run after the statements for earlier
                    ' rows have already been executed.
                    Dim ret As Integer = DBC.ExecuteSql5(SQL)

                End If
            Next
            Return True

        Catch ex As Exception
            ' Failures such as an unparsable pﾈﾝﾄﾞ or a non-numeric slot 3 or lookup result are
            ' rethrown with the method name prefixed.
            Throw New Exception("基024F4国入 " & ex.Message, ex)

        End Try

    End Function

#End Region
End Class
