' Loads a comma-delimited text file in code page 932 into the shared two-dimensional string array
' 様式24HF2WK. Each record becomes one column and each field goes into a fixed row. Each call
' appends: if the array already has columns, the new records go after them, so repeated calls
' gather data from several files. Fields are read with TextFieldParser, cleaned of commas,
' apostrophes, semicolons, trailing spaces and double quotes, and placed into rows by a hard-coded
' field-to-row table. Only the column dimension is ever resized, so the row bound of 300 must be
' the same on every call.
Imports System.IO
Imports System.Text

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True when at least one record was stored. Returns False when the file does not exist
    ''' or has no records. Any other failure is rethrown as a new exception whose message starts
    ''' with the method name.
    ''' </summary>
    Public Function 基025F2国WKIN(ByVal gFILE As String) As Boolean

        ' Upper bound of the first (row) dimension, giving rows 0 to 300. The mapping below writes
        ' rows up to 193 only. An existing array whose row bound is not 300 makes ReDim Preserve
        ' raise an error, which surfaces through the Catch block.
        Dim MaxRow As Integer = 300
        ' Declared outside the Try so the Finally block can close it on every exit path, including
        ' exceptions thrown while reading.
        Dim parser As FileIO.TextFieldParser = Nothing

        Try

            ' A missing file returns False before the array is touched, so existing columns keep
            ' their values and count.
            If File.Exists(gFILE) = False Then
                Return False
            End If

            ' Index of the current record within this file, minus one before any record is read.
            ' It stays -1 for an empty file, and the code after the loop uses that to shrink the
            ' array back and return False.
            Dim iMAX As Integer = -1
            ' Column offset for this call. Record k of the file is stored in column jj + k, so new
            ' data never overwrites columns from earlier calls.
            Dim jj As Integer = 0

            'ｶﾝﾏ付き文字列を読み込み可能にする
            Dim texts As Encoding = Encoding.GetEncoding(932)
            ' The parser decodes bytes with the Shift_JIS-based Japanese code page. A file in
            ' another encoding is read without error but gives wrong characters.
            parser = New FileIO.TextFieldParser(gFILE, texts)

            ' In delimited mode, TextFieldParser honours quoted fields by default, so a comma
            ' inside quotes stays part of one field instead of splitting it.
            parser.TextFieldType = FileIO.FieldType.Delimited
            ' Only the comma is a delimiter. Tabs or semicolons between values stay inside a
            ' field, and semicolons are later removed from the text.
            parser.SetDelimiters(",")

            'ｸﾞﾘｯﾄﾞ連番
            If 様式24HF2WK Is Nothing Then
                ' A fresh array gets 301 rows and one column. The first record fills column 0
                ' without another resize, because the resize in the loop is skipped while iMAX is
                ' 0.
                ReDim 様式24HF2WK(MaxRow, 0)
                ' With no earlier data, records start at column 0.
                jj = 0
            Else
                ' ReDim Preserve can only resize the last dimension, so the row bound must stay
                ' MaxRow. This adds one column before any record is read. For example, 3 columns
                ' (0 to 2) become 4 and jj becomes 3, so the first record lands in column 3. If
                ' the file is empty, this column is given back after the loop.
                ReDim Preserve 様式24HF2WK(MaxRow, 様式24HF2WK.GetLength(1))
                ' GetLength(1) is read after the resize, so it already counts the added column.
                jj = 様式24HF2WK.GetLength(1) - 1
            End If

            ' Each pass consumes one parsed record. Blank lines are skipped by TextFieldParser and
            ' do not produce a column.
            While Not parser.EndOfData
                ' ReadFields throws on a line whose quoting it cannot parse. The exception is
                ' wrapped at the Catch block, and columns already added by this call stay in the
                ' array.
                Dim sp() As String = parser.ReadFields()

                ' Fixed-width working copy of the record, so the mapping below can index up to
                ' buf(166) even when the record has fewer fields.
                Dim buf() As String = Nothing
                ' Upper bound 500 gives slots 0 to 500. The loop fills 0 to 499, and only 1 to 166
                ' are read afterwards.
                ReDim buf(1 + 499)
                ' Fields after index 499 are dropped, and fields 167 to 499 are copied but never
                ' stored.
                For i As Integer = 0 To 499
                    ' For example, a record with 10 fields fills buf(0) to buf(9) from the file.
                    ' Every later slot, and every row mapped from buf(10) onward, becomes an empty
                    ' string.
                    If i <= sp.Length - 1 Then
                        ' Commas, apostrophes and semicolons are removed from the text itself. A
                        ' quoted value such as "1,234" is therefore stored as 1234.
                        buf(i) = sp(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        ' Missing fields become empty strings rather than Nothing, so the TrimEnd
                        ' calls in the mapping cannot fail on a short record.
                        buf(i) = ""
                    End If
                Next

                ' Counts records from zero within this file. The target column is always iMAX +
                ' jj.
                iMAX += 1
                ' The first record reuses the column prepared before the loop, and each later
                ' record adds one more. For example, with jj = 3, three records go to columns 3, 4
                ' and 5, and GetLength(1) ends at 6.
                If iMAX > 0 Then
                    ' Preserve keeps all earlier columns. Each call copies the whole array, so the
                    ' cost grows with the total number of columns.
                    ReDim Preserve 様式24HF2WK(MaxRow, 様式24HF2WK.GetLength(1))
                End If

                ' Every one of the 301 rows in the new column is blanked first. Rows the table
                ' never writes, such as 0, 3 to 5, 12 to 14 and all rows above 193, then hold an
                ' empty string rather than Nothing. The table copies buf(1) to buf(166) into rows
                ' that do not follow field order. For example, buf(3) to buf(5) go to rows 126 to
                ' 128, and buf(134) to buf(166) go to rows 161 to 193. buf(0) is never stored.
                ' Each value also has trailing spaces and double quotes removed.
                For i As Integer = 0 To 様式24HF2WK.GetLength(0) - 1
                    様式24HF2WK(i, iMAX + jj) = ""
                Next

                '文字をセット
                様式24HF2WK(1, iMAX + jj) = buf(1).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(2, iMAX + jj) = buf(2).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(126, iMAX + jj) = buf(3).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(127, iMAX + jj) = buf(4).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(128, iMAX + jj) = buf(5).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(6, iMAX + jj) = buf(6).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(7, iMAX + jj) = buf(7).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(8, iMAX + jj) = buf(8).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(9, iMAX + jj) = buf(9).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(10, iMAX + jj) = buf(10).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(11, iMAX + jj) = buf(11).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(108, iMAX + jj) = buf(12).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(109, iMAX + jj) = buf(13).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(110, iMAX + jj) = buf(14).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(72, iMAX + jj) = buf(15).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(73, iMAX + jj) = buf(16).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(74, iMAX + jj) = buf(17).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(75, iMAX + jj) = buf(18).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(76, iMAX + jj) = buf(19).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(77, iMAX + jj) = buf(20).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(111, iMAX + jj) = buf(21).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(112, iMAX + jj) = buf(22).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(113, iMAX + jj) = buf(23).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(129, iMAX + jj) = buf(24).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(130, iMAX + jj) = buf(25).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(131, iMAX + jj) = buf(26).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(15, iMAX + jj) = buf(27).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(16, iMAX + jj) = buf(28).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(17, iMAX + jj) = buf(29).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(18, iMAX + jj) = buf(30).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(19, iMAX + jj) = buf(31).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(20, iMAX + jj) = buf(32).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(78, iMAX + jj) = buf(33).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(79, iMAX + jj) = buf(34).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(80, iMAX + jj) = buf(35).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(81, iMAX + jj) = buf(36).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(82, iMAX + jj) = buf(37).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(83, iMAX + jj) = buf(38).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(132, iMAX + jj) = buf(39).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(133, iMAX + jj) = buf(40).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(134, iMAX + jj) = buf(41).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(24, iMAX + jj) = buf(42).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(25, iMAX + jj) = buf(43).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(135, iMAX + jj) = buf(44).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(136, iMAX + jj) = buf(45).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(137, iMAX + jj) = buf(46).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(52, iMAX + jj) = buf(47).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(53, iMAX + jj) = buf(48).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(54, iMAX + jj) = buf(49).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(55, iMAX + jj) = buf(50).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(56, iMAX + jj) = buf(51).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(57, iMAX + jj) = buf(52).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(114, iMAX + jj) = buf(53).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(115, iMAX + jj) = buf(54).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(116, iMAX + jj) = buf(55).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(84, iMAX + jj) = buf(56).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(85, iMAX + jj) = buf(57).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(86, iMAX + jj) = buf(58).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(87, iMAX + jj) = buf(59).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(88, iMAX + jj) = buf(60).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(89, iMAX + jj) = buf(61).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(117, iMAX + jj) = buf(62).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(118, iMAX + jj) = buf(63).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(119, iMAX + jj) = buf(64).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(138, iMAX + jj) = buf(65).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(139, iMAX + jj) = buf(66).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(140, iMAX + jj) = buf(67).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(61, iMAX + jj) = buf(68).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(62, iMAX + jj) = buf(69).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(63, iMAX + jj) = buf(70).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(64, iMAX + jj) = buf(71).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(65, iMAX + jj) = buf(72).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(66, iMAX + jj) = buf(73).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(90, iMAX + jj) = buf(74).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(91, iMAX + jj) = buf(75).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(92, iMAX + jj) = buf(76).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(93, iMAX + jj) = buf(77).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(94, iMAX + jj) = buf(78).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(95, iMAX + jj) = buf(79).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(141, iMAX + jj) = buf(80).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(142, iMAX + jj) = buf(81).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(143, iMAX + jj) = buf(82).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(70, iMAX + jj) = buf(83).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(71, iMAX + jj) = buf(84).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(144, iMAX + jj) = buf(85).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(145, iMAX + jj) = buf(86).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(146, iMAX + jj) = buf(87).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(29, iMAX + jj) = buf(88).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(30, iMAX + jj) = buf(89).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(31, iMAX + jj) = buf(90).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(32, iMAX + jj) = buf(91).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(33, iMAX + jj) = buf(92).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(34, iMAX + jj) = buf(93).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(120, iMAX + jj) = buf(94).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(121, iMAX + jj) = buf(95).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(122, iMAX + jj) = buf(96).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(96, iMAX + jj) = buf(97).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(97, iMAX + jj) = buf(98).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(98, iMAX + jj) = buf(99).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(99, iMAX + jj) = buf(100).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(100, iMAX + jj) = buf(101).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(101, iMAX + jj) = buf(102).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(123, iMAX + jj) = buf(103).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(124, iMAX + jj) = buf(104).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(125, iMAX + jj) = buf(105).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(147, iMAX + jj) = buf(106).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(148, iMAX + jj) = buf(107).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(149, iMAX + jj) = buf(108).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(38, iMAX + jj) = buf(109).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(39, iMAX + jj) = buf(110).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(40, iMAX + jj) = buf(111).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(41, iMAX + jj) = buf(112).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(42, iMAX + jj) = buf(113).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(43, iMAX + jj) = buf(114).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(102, iMAX + jj) = buf(115).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(103, iMAX + jj) = buf(116).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(104, iMAX + jj) = buf(117).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(105, iMAX + jj) = buf(118).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(106, iMAX + jj) = buf(119).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(107, iMAX + jj) = buf(120).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(150, iMAX + jj) = buf(121).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(151, iMAX + jj) = buf(122).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(152, iMAX + jj) = buf(123).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(47, iMAX + jj) = buf(124).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(48, iMAX + jj) = buf(125).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(153, iMAX + jj) = buf(126).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(154, iMAX + jj) = buf(127).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(155, iMAX + jj) = buf(128).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(156, iMAX + jj) = buf(129).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(157, iMAX + jj) = buf(130).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(158, iMAX + jj) = buf(131).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(159, iMAX + jj) = buf(132).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(160, iMAX + jj) = buf(133).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(161, iMAX + jj) = buf(134).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(162, iMAX + jj) = buf(135).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(163, iMAX + jj) = buf(136).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(164, iMAX + jj) = buf(137).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(165, iMAX + jj) = buf(138).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(166, iMAX + jj) = buf(139).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(167, iMAX + jj) = buf(140).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(168, iMAX + jj) = buf(141).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(169, iMAX + jj) = buf(142).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(170, iMAX + jj) = buf(143).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(171, iMAX + jj) = buf(144).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(172, iMAX + jj) = buf(145).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(173, iMAX + jj) = buf(146).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(174, iMAX + jj) = buf(147).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(175, iMAX + jj) = buf(148).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(176, iMAX + jj) = buf(149).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(177, iMAX + jj) = buf(150).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(178, iMAX + jj) = buf(151).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(179, iMAX + jj) = buf(152).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(180, iMAX + jj) = buf(153).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(181, iMAX + jj) = buf(154).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(182, iMAX + jj) = buf(155).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(183, iMAX + jj) = buf(156).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(184, iMAX + jj) = buf(157).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(185, iMAX + jj) = buf(158).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(186, iMAX + jj) = buf(159).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(187, iMAX + jj) = buf(160).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(188, iMAX + jj) = buf(161).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(189, iMAX + jj) = buf(162).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(190, iMAX + jj) = buf(163).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(191, iMAX + jj) = buf(164).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(192, iMAX + jj) = buf(165).TrimEnd.Replace(ControlChars.Quote, "")
                様式24HF2WK(193, iMAX + jj) = buf(166).TrimEnd.Replace(ControlChars.Quote, "")

            End While

            ' With no record read, the column added before the loop is removed by setting the
            ' upper bound to jj - 1. For example, 4 columns (0 to 3, jj = 3) return to 3 columns.
            ' An array that started as Nothing gets upper bound -1, meaning no columns.
            If iMAX < 0 Then ReDim Preserve 様式24HF2WK(MaxRow, jj - 1)
            ' Releases the file before returning. The Finally block calls Close again on every
            ' path.
            parser.Close()
            ' True means at least one column was appended by this call.
            If iMAX >= 0 Then
                Return True
            End If

        Catch ex As Exception
            ' The original exception is kept as InnerException. The array may already hold the
            ' added column and any records read before the failure.
            Throw New Exception("基025F2国WKIN " + ex.Message, ex)
        Finally
            ' Also runs after the early Return False for a missing file, where parser is still
            ' Nothing, hence the check.
            If parser IsNot Nothing Then parser.Close()
        End Try

        ' Reached only for an existing file with no records, after the array has been shrunk back.
        Return False

    End Function

End Class
