Imports System.IO

Partial Public Class FPDCLASSck

#Region "基－０２５国民健康保険"
    ''' <summary>
    ''' Appends one column of the shared table per row of the file. Returns True only when at least
    ''' one row was read, and False when the file does not exist.
    ''' </summary>
    Public Function 基025国WKIN(gFILE As String) As Boolean
        Dim wEnc As System.Text.Encoding
        ' Starts at -1 so the first row read gets record index 0. It stays -1 if the file has no
        ' data rows.
        Dim wRecCNT As Integer = -1
        ' Index of the column that receives this file's first row. It is 0 for a new table, and
        ' otherwise the index of the column added just below, so rows from earlier calls are kept
        ' ahead of this file's rows.
        Dim wColCNT As Integer = 0
        ' Stays False unless the loop stores a row, so an existing file with no data rows also
        ' returns False.
        Dim Ret As Boolean = False
        ' Kept outside the Try and starting as Nothing, so the Finally block can tell whether the
        ' parser was ever opened before it closes it.
        Dim MyReader As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        基025国WKIN = False

        ' Any exception inside is rethrown with the method name prefixed, and the Finally block
        ' runs on every exit path, including the early return for a missing file.
        Try

            ' A missing file returns before the table is touched.
            If System.IO.File.Exists(gFILE) = False Then            'レセプトファイルの存在チェック
                基025国WKIN = False
                ' Leaving here still runs the Finally block, where MyReader is Nothing, so nothing
                ' is closed and the table keeps its earlier size.
                Exit Function
            End If

            ' Code page 932 is the Japanese Shift-JIS code page the export is written in. Another
            ' encoding would garble the Japanese text.
            wEnc = System.Text.Encoding.GetEncoding(932)

            ' The file is opened here, so an unreadable or locked file throws at this point and
            ' goes out through the Catch with the method name prefixed.
            MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, wEnc)

            ' Fields are split on commas by TextFieldParser, which also handles fields wrapped in
            ' quotes.
            MyReader.TextFieldType = FileIO.FieldType.Delimited
            ' Only the comma is a delimiter, so tabs or semicolons stay inside a field. Semicolons
            ' are later stripped from the field text rather than used to split it.
            MyReader.SetDelimiters(",")

            ' With no table yet, the first column is 0.
            If 様式24HWK Is Nothing Then
                ' ReDim Preserve can only grow the last dimension. Each file row is therefore a
                ' column along dimension 1, and the 301 slots of a row (0 to 300) run along
                ' dimension 0.
                ReDim 様式24HWK(300, 0)
                ' A new table has only column 0, which the first row fills.
                wColCNT = 0
            Else
                ' Adds one empty column after the existing ones and keeps their values. Example:
                ' an existing table with 3 columns (0 to 2) becomes 4 columns (0 to 3).
                ReDim Preserve 様式24HWK(300, 様式24HWK.GetLength(1))
                ' After the growth above, the last index is the new column. In the 3-column
                ' example, wColCNT is 3.
                wColCNT = 様式24HWK.GetLength(1) - 1
            End If

            ' Each row becomes one column of 様式24HWK. 基025国入 later walks the columns in order and
            ' stops at the first one whose slot 1 is empty. A row here with an empty field 1
            ' therefore hides every later column, including columns added by later calls. Slot 0
            ' is always "" here and never Nothing, so 基025国入's Nothing check on slot 0 does not
            ' stop at these columns.
            While MyReader.EndOfData = False

                ' ReadFields throws MalformedLineException for a line it cannot parse, such as an
                ' unclosed quote. That ends the whole read through the Catch.
                Dim wLine As String() = MyReader.ReadFields          ' CSVファイルの1行を読み取り、文字列配列にする。

                Dim wData As String()
                ' A fresh array for each row, so values from a longer previous row cannot carry
                ' over into a shorter one.
                wData = Nothing
                ' Fields beyond what the line holds are filled with "", so a short row never goes
                ' out of range in the copies below. Only indices 0 to 499 are filled, and fields
                ' past 499 are dropped.
                ReDim wData(500)
                ' Inferred as Integer from the literal 0.
                Dim wIdx = 0
                ' The condition is tested after the body and wIdx starts at 0, so the body runs
                ' exactly 500 times, for indices 0 to 499.
                Do
                    ' Example: a row with 3 fields copies indices 0 to 2 from the line and sets 3
                    ' to 499 to "". The copies below then read "" for every field past 2.
                    If wIdx <= wLine.Length - 1 Then
                        ' Commas, apostrophes and semicolons are stripped from every field before
                        ' it is stored.
                        wData(wIdx) = wLine(wIdx).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        ' Padding keeps the later TrimEnd and Replace calls from running on
                        ' Nothing.
                        wData(wIdx) = ""
                    End If
                    wIdx = wIdx + 1
                Loop While wIdx <= 500 - 1

                ' Counts rows read, not file lines.
                wRecCNT += 1

                ' The first row uses the column made before the loop, and each later row adds one
                ' more. A row lands in column wRecCNT + wColCNT. Example: with wColCNT = 3, rows
                ' 0, 1 and 2 go to columns 3, 4 and 5.
                If wRecCNT > 0 Then ReDim Preserve 様式24HWK(300, 様式24HWK.GetLength(1))
                ' All 301 slots are set to "" first, so slots no field maps to read as "" rather
                ' than Nothing. These are slots 0, 3 to 5, 17 to 19, 35 to 37 and 112 to 300. The
                ' copies below take fields 1 to 102 into fixed, non-sequential slots, and field 0
                ' is never copied. Each value has trailing white space trimmed, since TrimEnd with
                ' an empty array trims white space, and then its double quotes removed.
                For i As Integer = 0 To 様式24HWK.GetLength(0) - 1
                    様式24HWK(i, wRecCNT + wColCNT) = ""
                Next

                様式24HWK(1, wRecCNT + wColCNT) = wData(1).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(2, wRecCNT + wColCNT) = wData(2).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(9, wRecCNT + wColCNT) = wData(3).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(10, wRecCNT + wColCNT) = wData(4).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(11, wRecCNT + wColCNT) = wData(5).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(6, wRecCNT + wColCNT) = wData(6).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(7, wRecCNT + wColCNT) = wData(7).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(8, wRecCNT + wColCNT) = wData(8).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(12, wRecCNT + wColCNT) = wData(9).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(13, wRecCNT + wColCNT) = wData(10).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(14, wRecCNT + wColCNT) = wData(11).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(70, wRecCNT + wColCNT) = wData(12).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(71, wRecCNT + wColCNT) = wData(13).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(72, wRecCNT + wColCNT) = wData(14).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(49, wRecCNT + wColCNT) = wData(15).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(50, wRecCNT + wColCNT) = wData(16).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(51, wRecCNT + wColCNT) = wData(17).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(52, wRecCNT + wColCNT) = wData(18).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(53, wRecCNT + wColCNT) = wData(19).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(54, wRecCNT + wColCNT) = wData(20).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(73, wRecCNT + wColCNT) = wData(21).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(74, wRecCNT + wColCNT) = wData(22).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(75, wRecCNT + wColCNT) = wData(23).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(15, wRecCNT + wColCNT) = wData(24).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(16, wRecCNT + wColCNT) = wData(25).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(41, wRecCNT + wColCNT) = wData(26).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(42, wRecCNT + wColCNT) = wData(27).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(43, wRecCNT + wColCNT) = wData(28).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(38, wRecCNT + wColCNT) = wData(29).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(39, wRecCNT + wColCNT) = wData(30).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(40, wRecCNT + wColCNT) = wData(31).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(44, wRecCNT + wColCNT) = wData(32).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(45, wRecCNT + wColCNT) = wData(33).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(46, wRecCNT + wColCNT) = wData(34).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(76, wRecCNT + wColCNT) = wData(35).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(77, wRecCNT + wColCNT) = wData(36).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(78, wRecCNT + wColCNT) = wData(37).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(55, wRecCNT + wColCNT) = wData(38).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(56, wRecCNT + wColCNT) = wData(39).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(57, wRecCNT + wColCNT) = wData(40).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(58, wRecCNT + wColCNT) = wData(41).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(59, wRecCNT + wColCNT) = wData(42).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(60, wRecCNT + wColCNT) = wData(43).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(79, wRecCNT + wColCNT) = wData(44).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(80, wRecCNT + wColCNT) = wData(45).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(81, wRecCNT + wColCNT) = wData(46).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(47, wRecCNT + wColCNT) = wData(47).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(48, wRecCNT + wColCNT) = wData(48).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(23, wRecCNT + wColCNT) = wData(49).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(24, wRecCNT + wColCNT) = wData(50).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(25, wRecCNT + wColCNT) = wData(51).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(20, wRecCNT + wColCNT) = wData(52).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(21, wRecCNT + wColCNT) = wData(53).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(22, wRecCNT + wColCNT) = wData(54).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(26, wRecCNT + wColCNT) = wData(55).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(27, wRecCNT + wColCNT) = wData(56).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(28, wRecCNT + wColCNT) = wData(57).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(82, wRecCNT + wColCNT) = wData(58).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(83, wRecCNT + wColCNT) = wData(59).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(84, wRecCNT + wColCNT) = wData(60).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(61, wRecCNT + wColCNT) = wData(61).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(62, wRecCNT + wColCNT) = wData(62).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(63, wRecCNT + wColCNT) = wData(63).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(64, wRecCNT + wColCNT) = wData(64).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(65, wRecCNT + wColCNT) = wData(65).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(66, wRecCNT + wColCNT) = wData(66).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(85, wRecCNT + wColCNT) = wData(67).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(86, wRecCNT + wColCNT) = wData(68).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(87, wRecCNT + wColCNT) = wData(69).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(29, wRecCNT + wColCNT) = wData(70).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(30, wRecCNT + wColCNT) = wData(71).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(89, wRecCNT + wColCNT) = wData(72).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(90, wRecCNT + wColCNT) = wData(73).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(91, wRecCNT + wColCNT) = wData(74).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(92, wRecCNT + wColCNT) = wData(75).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(93, wRecCNT + wColCNT) = wData(76).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(94, wRecCNT + wColCNT) = wData(77).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(95, wRecCNT + wColCNT) = wData(78).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(96, wRecCNT + wColCNT) = wData(79).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(97, wRecCNT + wColCNT) = wData(80).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(98, wRecCNT + wColCNT) = wData(81).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(99, wRecCNT + wColCNT) = wData(82).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(100, wRecCNT + wColCNT) = wData(83).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(101, wRecCNT + wColCNT) = wData(84).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(102, wRecCNT + wColCNT) = wData(85).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(103, wRecCNT + wColCNT) = wData(86).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(104, wRecCNT + wColCNT) = wData(87).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(105, wRecCNT + wColCNT) = wData(88).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(106, wRecCNT + wColCNT) = wData(89).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(107, wRecCNT + wColCNT) = wData(90).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(108, wRecCNT + wColCNT) = wData(91).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(109, wRecCNT + wColCNT) = wData(92).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(110, wRecCNT + wColCNT) = wData(93).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(111, wRecCNT + wColCNT) = wData(94).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(31, wRecCNT + wColCNT) = wData(95).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(32, wRecCNT + wColCNT) = wData(96).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(33, wRecCNT + wColCNT) = wData(97).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(34, wRecCNT + wColCNT) = wData(98).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(67, wRecCNT + wColCNT) = wData(99).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(68, wRecCNT + wColCNT) = wData(100).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(69, wRecCNT + wColCNT) = wData(101).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")
                様式24HWK(88, wRecCNT + wColCNT) = wData(102).TrimEnd(CType("", Char())).Replace(ControlChars.Quote, "")

            End While

            ' Reached only when the file had no rows. This removes the column added before the
            ' loop. Example: a table that had 3 columns grew to 4 with wColCNT = 3, and it shrinks
            ' back to upper bound 2. If the table was Nothing, wColCNT is 0, so the array ends
            ' with upper bound -1. That is an empty array, not Nothing. 基025国入 then passes its
            ' Nothing check, loops zero times and returns True. A later call to this method grows
            ' the empty array back to one column with wColCNT = 0.
            If wRecCNT < 0 Then ReDim Preserve 様式24HWK(300, wColCNT - 1)
            'CLOSE
            MyReader.Close()

            ' True only if the loop stored at least one row.
            If wRecCNT >= 0 Then Ret = True

            基025国WKIN = Ret
        Catch ex As Exception
            ' Prefixes the method name and keeps the original as the inner exception. Columns
            ' already added to the table are not rolled back.
            Throw New Exception("基025国WKIN " & ex.Message, ex)
        Finally
            ' Runs after the explicit Close above and also when an exception leaves the loop
            ' early. In that second case, the file handle is released here.
            If MyReader IsNot Nothing Then MyReader.Close()
        End Try

        ' Leaves with the value already assigned to 基025国WKIN, which is False if the Try block did
        ' not reach its final assignment.
        Exit Function

    End Function

#End Region

End Class
