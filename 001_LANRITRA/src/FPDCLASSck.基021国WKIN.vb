' Loads a comma-delimited text file, read as code page 932, and appends each record as a new row
' of the shared two-dimensional array 様式2HWK. In that array the first index is the column (0 to
' 300) and the second is the row. Fields 1 to 94 of each record are cleaned of commas,
' apostrophes, semicolons, trailing spaces and double quotes, then scattered into fixed,
' non-sequential columns; field 0 is never stored. Rows already in the array are kept, so repeated
' calls accumulate records. The function returns True only when at least one record was read.
Option Explicit On
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.TextFieldParser
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck

    '
    '基021国取込
    '
    Public Function 基021国WKIN(ByVal gFILE As String) As Boolean

        基021国WKIN = False
        ' Declared outside the Try so the Finally block can close the parser whatever path leaves
        ' the method.
        Dim Parser As FileIO.TextFieldParser = Nothing
        Try
            ' A missing file returns False before the array is touched, so rows from earlier calls
            ' stay as they were.
            If IO.File.Exists(gFILE) = False Then
                基021国WKIN = False
                Exit Function
            End If

            ' LL counts records read from this file, starting at -1 so the first record gives 0;
            ' it stays -1 when the file has no records, which the check after the loop relies on.
            Dim LL As Integer = -1
            ' j is the array row that receives this file's first record; each record then lands at
            ' row LL + j.
            Dim j As Integer = 0
            ' Code page 932 is the Windows Japanese encoding; reading with another encoding would
            ' garble non-ASCII text in the fields.
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

            Parser = New FileIO.TextFieldParser(gFILE, enc)
            Parser.TextFieldType = FileIO.FieldType.Delimited

            '区切り文字はコンマ
            Parser.SetDelimiters(",")

            ' One empty row slot is reserved before reading. ReDim Preserve can resize only the
            ' last dimension, which is why rows are the second index. Example: an array holding 3
            ' rows (GetLength(1) = 3) is grown to upper bound 3, giving four slots, and j becomes
            ' 3, so the first new record goes to row 3.
            If 様式2HWK Is Nothing Then
                ' On a first call the array starts with a single slot at row 0.
                ReDim 様式2HWK(300, 0)
                j = 0
            Else
                ReDim Preserve 様式2HWK(300, 様式2HWK.GetLength(1))
                j = 様式2HWK.GetLength(1) - 1
            End If
            Do While (Not Parser.EndOfData)
                ' ReadFields splits on the comma delimiter and, by the parser's default, strips
                ' enclosing quotes; a malformed line throws and reaches the Catch below.
                Dim CurrentRow() As String = Parser.ReadFields()

                Dim GH() As String = Nothing
                ReDim GH(500)
                ' Padding to 500 entries lets the mapping below read GH up to index 94 without a
                ' bounds check; missing fields become "" and fields past index 499 are dropped.
                For k As Integer = 0 To 499
                    If k <= CurrentRow.Length - 1 Then
                        ' Commas can remain only inside quoted fields; they, apostrophes and
                        ' semicolons are removed from every field before mapping.
                        GH(k) = CurrentRow(k).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        GH(k) = ""
                    End If
                Next

                LL += 1
                ' The first record uses the slot reserved before the loop, and each later record
                ' adds one slot. Example with j = 3: the second record sets LL = 1, grows the
                ' array to five slots and writes row 4.
                If LL > 0 Then
                    ReDim Preserve 様式2HWK(300, 様式2HWK.GetLength(1))
                End If

                ' Every column of the new row is set to "" first, so columns the mapping skips (0,
                ' 21, 39 to 56 and others) hold empty strings rather than Nothing.
                For k As Integer = 0 To 様式2HWK.GetLength(0) - 1
                    様式2HWK(k, LL + j) = ""
                Next

                様式2HWK(1, LL + j) = GH(1).TrimEnd.Replace(Chr(34), "")
                様式2HWK(2, LL + j) = GH(2).TrimEnd.Replace(Chr(34), "")
                様式2HWK(3, LL + j) = GH(3).TrimEnd.Replace(Chr(34), "")
                様式2HWK(4, LL + j) = GH(4).TrimEnd.Replace(Chr(34), "")
                様式2HWK(5, LL + j) = GH(5).TrimEnd.Replace(Chr(34), "")
                様式2HWK(6, LL + j) = GH(6).TrimEnd.Replace(Chr(34), "")
                様式2HWK(7, LL + j) = GH(7).TrimEnd.Replace(Chr(34), "")
                様式2HWK(8, LL + j) = GH(8).TrimEnd.Replace(Chr(34), "")
                様式2HWK(17, LL + j) = GH(9).TrimEnd.Replace(Chr(34), "")
                様式2HWK(18, LL + j) = GH(10).TrimEnd.Replace(Chr(34), "")
                様式2HWK(19, LL + j) = GH(11).TrimEnd.Replace(Chr(34), "")
                様式2HWK(20, LL + j) = GH(12).TrimEnd.Replace(Chr(34), "")
                様式2HWK(22, LL + j) = GH(13).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(9, LL + j) = GH(14).TrimEnd.Replace(Chr(34), "")
                様式2HWK(10, LL + j) = GH(15).TrimEnd.Replace(Chr(34), "")
                様式2HWK(11, LL + j) = GH(16).TrimEnd.Replace(Chr(34), "")
                様式2HWK(12, LL + j) = GH(17).TrimEnd.Replace(Chr(34), "")
                様式2HWK(13, LL + j) = GH(18).TrimEnd.Replace(Chr(34), "")
                様式2HWK(14, LL + j) = GH(19).TrimEnd.Replace(Chr(34), "")
                様式2HWK(15, LL + j) = GH(20).TrimEnd.Replace(Chr(34), "")
                様式2HWK(16, LL + j) = GH(21).TrimEnd.Replace(Chr(34), "")
                様式2HWK(23, LL + j) = GH(22).TrimEnd.Replace(Chr(34), "")
                様式2HWK(24, LL + j) = GH(23).TrimEnd.Replace(Chr(34), "")
                様式2HWK(25, LL + j) = GH(24).TrimEnd.Replace(Chr(34), "")
                様式2HWK(26, LL + j) = GH(25).TrimEnd.Replace(Chr(34), "")
                様式2HWK(35, LL + j) = GH(26).TrimEnd.Replace(Chr(34), "")
                様式2HWK(36, LL + j) = GH(27).TrimEnd.Replace(Chr(34), "")
                様式2HWK(37, LL + j) = GH(28).TrimEnd.Replace(Chr(34), "")
                様式2HWK(38, LL + j) = GH(29).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(57, LL + j) = GH(30).TrimEnd.Replace(Chr(34), "")
                様式2HWK(27, LL + j) = GH(31).TrimEnd.Replace(Chr(34), "")
                様式2HWK(28, LL + j) = GH(32).TrimEnd.Replace(Chr(34), "")
                様式2HWK(29, LL + j) = GH(33).TrimEnd.Replace(Chr(34), "")
                様式2HWK(30, LL + j) = GH(34).TrimEnd.Replace(Chr(34), "")
                様式2HWK(31, LL + j) = GH(35).TrimEnd.Replace(Chr(34), "")
                様式2HWK(32, LL + j) = GH(36).TrimEnd.Replace(Chr(34), "")
                様式2HWK(33, LL + j) = GH(37).TrimEnd.Replace(Chr(34), "")
                様式2HWK(34, LL + j) = GH(38).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(79, LL + j) = GH(39).TrimEnd.Replace(Chr(34), "")
                様式2HWK(80, LL + j) = GH(40).TrimEnd.Replace(Chr(34), "")
                様式2HWK(81, LL + j) = GH(41).TrimEnd.Replace(Chr(34), "")
                様式2HWK(82, LL + j) = GH(42).TrimEnd.Replace(Chr(34), "")
                様式2HWK(83, LL + j) = GH(43).TrimEnd.Replace(Chr(34), "")
                様式2HWK(94, LL + j) = GH(44).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(101, LL + j) = GH(45).TrimEnd.Replace(Chr(34), "")
                様式2HWK(102, LL + j) = GH(46).TrimEnd.Replace(Chr(34), "")
                様式2HWK(103, LL + j) = GH(47).TrimEnd.Replace(Chr(34), "")
                様式2HWK(104, LL + j) = GH(48).TrimEnd.Replace(Chr(34), "")
                様式2HWK(111, LL + j) = GH(49).TrimEnd.Replace(Chr(34), "")
                様式2HWK(112, LL + j) = GH(50).TrimEnd.Replace(Chr(34), "")
                様式2HWK(113, LL + j) = GH(51).TrimEnd.Replace(Chr(34), "")
                様式2HWK(114, LL + j) = GH(52).TrimEnd.Replace(Chr(34), "")
                様式2HWK(122, LL + j) = GH(53).TrimEnd.Replace(Chr(34), "")
                様式2HWK(124, LL + j) = GH(54).TrimEnd.Replace(Chr(34), "")
                様式2HWK(126, LL + j) = GH(55).TrimEnd.Replace(Chr(34), "")
                様式2HWK(115, LL + j) = GH(56).TrimEnd.Replace(Chr(34), "")
                様式2HWK(123, LL + j) = GH(57).TrimEnd.Replace(Chr(34), "")
                様式2HWK(125, LL + j) = GH(58).TrimEnd.Replace(Chr(34), "")
                様式2HWK(127, LL + j) = GH(59).TrimEnd.Replace(Chr(34), "")
                様式2HWK(128, LL + j) = GH(60).TrimEnd.Replace(Chr(34), "")
                様式2HWK(129, LL + j) = GH(61).TrimEnd.Replace(Chr(34), "")
                様式2HWK(130, LL + j) = GH(62).TrimEnd.Replace(Chr(34), "")
                様式2HWK(131, LL + j) = GH(63).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(133, LL + j) = GH(64).TrimEnd.Replace(Chr(34), "")
                様式2HWK(134, LL + j) = GH(65).TrimEnd.Replace(Chr(34), "")
                様式2HWK(135, LL + j) = GH(66).TrimEnd.Replace(Chr(34), "")
                様式2HWK(136, LL + j) = GH(67).TrimEnd.Replace(Chr(34), "")
                様式2HWK(138, LL + j) = GH(68).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(139, LL + j) = GH(69).TrimEnd.Replace(Chr(34), "")
                様式2HWK(140, LL + j) = GH(70).TrimEnd.Replace(Chr(34), "")
                様式2HWK(141, LL + j) = GH(71).TrimEnd.Replace(Chr(34), "")
                様式2HWK(143, LL + j) = GH(72).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(132, LL + j) = GH(73).TrimEnd.Replace(Chr(34), "")
                様式2HWK(137, LL + j) = GH(74).TrimEnd.Replace(Chr(34), "")
                様式2HWK(142, LL + j) = GH(75).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(163, LL + j) = GH(76).TrimEnd.Replace(Chr(34), "")
                様式2HWK(164, LL + j) = GH(77).TrimEnd.Replace(Chr(34), "")
                様式2HWK(165, LL + j) = GH(78).TrimEnd.Replace(Chr(34), "")
                様式2HWK(166, LL + j) = GH(79).TrimEnd.Replace(Chr(34), "")
                様式2HWK(168, LL + j) = GH(80).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(169, LL + j) = GH(81).TrimEnd.Replace(Chr(34), "")
                様式2HWK(170, LL + j) = GH(82).TrimEnd.Replace(Chr(34), "")
                様式2HWK(171, LL + j) = GH(83).TrimEnd.Replace(Chr(34), "")
                様式2HWK(173, LL + j) = GH(84).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(174, LL + j) = GH(85).TrimEnd.Replace(Chr(34), "")
                様式2HWK(175, LL + j) = GH(86).TrimEnd.Replace(Chr(34), "")
                様式2HWK(176, LL + j) = GH(87).TrimEnd.Replace(Chr(34), "")
                様式2HWK(178, LL + j) = GH(88).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(167, LL + j) = GH(89).TrimEnd.Replace(Chr(34), "")
                様式2HWK(172, LL + j) = GH(90).TrimEnd.Replace(Chr(34), "")
                様式2HWK(177, LL + j) = GH(91).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
                様式2HWK(195, LL + j) = GH(92).TrimEnd.Replace(Chr(34), "")
                様式2HWK(196, LL + j) = GH(93).TrimEnd.Replace(Chr(34), "")
                様式2HWK(197, LL + j) = GH(94).TrimEnd.Replace(Chr(34), "")
                '-------------------------------------------------------------------------------
            Loop
            ' Closing here releases the file before the result is decided; the Finally block also
            ' closes it when an exception skips this line.
            Parser.Close()
            ' With no records, the reserved empty slot is removed and the function returns False.
            ' Example: an array of 3 rows gave j = 3, so it shrinks back to upper bound 2. If the
            ' array was Nothing, j = 0 and it becomes an array whose second dimension has no
            ' elements, not Nothing.
            If LL < 0 Then
                ReDim Preserve 様式2HWK(300, j - 1)
            Else
                基021国WKIN = True
            End If

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner exception. Rows written before the failure, and the reserved slot, remain in
            ' the array because nothing is rolled back.
            Throw New Exception("基021国WKIN " & ex.Message, ex)
        Finally
            If Parser IsNot Nothing Then Parser.Close()
        End Try
    End Function

End Class
