' Reads a comma-delimited text file in code page 932 (Windows Japanese Shift-JIS) and appends each
' record as a new column of the shared two-dimensional string array 様式22HF4WK. The first dimension
' holds 301 slots per record. Chosen input fields are copied into fixed slots, and every other
' slot is set to an empty string. The loader never fills slot 3; 基022F4国WK_DIV fills it afterwards
' for every column still blank there. Calling the loader and then 基022F4国WK_DIV once per file
' therefore tags each batch of columns with that file's value, while earlier columns are
' preserved.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False when the file does not exist or holds no records, and True when at least one
    ''' record was appended. Any exception is rethrown wrapped, with the method name prefixed to its
    ''' message.
    ''' </summary>
    Function 基022F4国WKIN(ByVal gFILE As String) As Boolean
        Dim retValue As Boolean = False
        Dim objFile As FileIO.TextFieldParser = Nothing

        Try
            If File.Exists(gFILE) = False Then
                retValue = False
            Else
                Dim mCount As Integer
                Dim Rec_Sw As Integer
                Dim Col_cnt As Integer
                ' mCount is the record count minus one, so it stays -1 for an empty file and is 0
                ' while the first record is stored.
                mCount = -1
                Rec_Sw = 0

                Dim Enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
                objFile = New FileIO.TextFieldParser(gFILE, Enc)
                objFile.TextFieldType = FieldType.Delimited
                objFile.SetDelimiters(",")


                ' On the first load the array starts with one column at index 0. On later loads
                ' one column is added and Col_cnt points at it: 5 existing columns grow to 6 and
                ' Col_cnt becomes 5, so the first new record lands in column 5.
                If 様式22HF4WK Is Nothing Then
                    ReDim 様式22HF4WK(300, 0)
                    Col_cnt = 0
                Else
                    ReDim Preserve 様式22HF4WK(300, 様式22HF4WK.GetLength(1))
                    Col_cnt = 様式22HF4WK.GetLength(1) - 1
                End If
                Do Until objFile.EndOfData
                    Dim item As String() = objFile.ReadFields()
                    Dim wrkBufin As String() = Nothing
                    ' Padding to 500 usable entries means a record shorter than the highest field
                    ' read (index 144) yields empty strings instead of an index error. Fields past
                    ' index 499 are dropped.
                    ReDim wrkBufin(500)
                    For wrkIx As Integer = 0 To 499
                        If wrkIx <= item.Length - 1 Then
                            ' Commas, single quotes and semicolons are removed from every field,
                            ' including fields that were quoted in the file.
                            wrkBufin(wrkIx) = item(wrkIx).Replace(",", "").Replace("'", "").Replace(";", "")
                        Else
                            wrkBufin(wrkIx) = ""
                        End If
                    Next
                    mCount = mCount + 1
                    ' The first record uses the column already reserved before the loop, so only
                    ' the second and later records grow the array, by one column each. The target
                    ' column is always mCount + Col_cnt.
                    If mCount > 0 Then
                        ReDim Preserve 様式22HF4WK(300, 様式22HF4WK.GetLength(1))
                    End If

                    ' All 301 slots are cleared first, so unmapped slots, including 0 and 3, hold
                    ' empty strings rather than Nothing. Fields 1 and 2 go to slots 1 and 2. Four
                    ' groups of 11 fields, starting at fields 3, 36, 69 and 102, go to slots
                    ' starting at 4, 5, 6 and 7 and stepping by 9; for example field 3 goes to
                    ' slot 4, field 4 to slot 13, and field 13 to slot 94. Fields 135 to 144 go to
                    ' slots 193 to 202. Trailing spaces and double quotes are stripped from each
                    ' value.
                    For wCol As Integer = 0 To 様式22HF4WK.GetLength(0) - 1
                        様式22HF4WK(wCol, mCount + Col_cnt) = ""
                    Next
                    様式22HF4WK(1, mCount + Col_cnt) = wrkBufin(1).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(2, mCount + Col_cnt) = wrkBufin(2).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(4, mCount + Col_cnt) = wrkBufin(3).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(13, mCount + Col_cnt) = wrkBufin(4).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(22, mCount + Col_cnt) = wrkBufin(5).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(31, mCount + Col_cnt) = wrkBufin(6).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(40, mCount + Col_cnt) = wrkBufin(7).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(49, mCount + Col_cnt) = wrkBufin(8).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(58, mCount + Col_cnt) = wrkBufin(9).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(67, mCount + Col_cnt) = wrkBufin(10).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(76, mCount + Col_cnt) = wrkBufin(11).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(85, mCount + Col_cnt) = wrkBufin(12).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(94, mCount + Col_cnt) = wrkBufin(13).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(5, mCount + Col_cnt) = wrkBufin(36).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(14, mCount + Col_cnt) = wrkBufin(37).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(23, mCount + Col_cnt) = wrkBufin(38).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(32, mCount + Col_cnt) = wrkBufin(39).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(41, mCount + Col_cnt) = wrkBufin(40).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(50, mCount + Col_cnt) = wrkBufin(41).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(59, mCount + Col_cnt) = wrkBufin(42).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(68, mCount + Col_cnt) = wrkBufin(43).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(77, mCount + Col_cnt) = wrkBufin(44).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(86, mCount + Col_cnt) = wrkBufin(45).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(95, mCount + Col_cnt) = wrkBufin(46).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(6, mCount + Col_cnt) = wrkBufin(69).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(15, mCount + Col_cnt) = wrkBufin(70).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(24, mCount + Col_cnt) = wrkBufin(71).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(33, mCount + Col_cnt) = wrkBufin(72).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(42, mCount + Col_cnt) = wrkBufin(73).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(51, mCount + Col_cnt) = wrkBufin(74).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(60, mCount + Col_cnt) = wrkBufin(75).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(69, mCount + Col_cnt) = wrkBufin(76).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(78, mCount + Col_cnt) = wrkBufin(77).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(87, mCount + Col_cnt) = wrkBufin(78).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(96, mCount + Col_cnt) = wrkBufin(79).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(7, mCount + Col_cnt) = wrkBufin(102).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(16, mCount + Col_cnt) = wrkBufin(103).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(25, mCount + Col_cnt) = wrkBufin(104).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(34, mCount + Col_cnt) = wrkBufin(105).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(43, mCount + Col_cnt) = wrkBufin(106).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(52, mCount + Col_cnt) = wrkBufin(107).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(61, mCount + Col_cnt) = wrkBufin(108).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(70, mCount + Col_cnt) = wrkBufin(109).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(79, mCount + Col_cnt) = wrkBufin(110).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(88, mCount + Col_cnt) = wrkBufin(111).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(97, mCount + Col_cnt) = wrkBufin(112).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(193, mCount + Col_cnt) = wrkBufin(135).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(194, mCount + Col_cnt) = wrkBufin(136).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(195, mCount + Col_cnt) = wrkBufin(137).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(196, mCount + Col_cnt) = wrkBufin(138).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(197, mCount + Col_cnt) = wrkBufin(139).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(198, mCount + Col_cnt) = wrkBufin(140).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(199, mCount + Col_cnt) = wrkBufin(141).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(200, mCount + Col_cnt) = wrkBufin(142).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(201, mCount + Col_cnt) = wrkBufin(143).TrimEnd.Replace(ControlChars.Quote, "")
                    様式22HF4WK(202, mCount + Col_cnt) = wrkBufin(144).TrimEnd.Replace(ControlChars.Quote, "")
                Loop
                ' With no records, the column added before the loop is removed again. On a first
                ' load Col_cnt is 0, so the upper bound becomes -1 and the array has no columns.
                If mCount < 0 Then ReDim Preserve 様式22HF4WK(300, Col_cnt - 1)
                objFile.Close()

                ' 全体で1件以上あった場合
                If mCount >= 0 Then
                    retValue = True
                End If
            End If

            Return retValue
        Catch ex As Exception
            Throw New Exception("基022F4国WKIN " + ex.Message, ex)
        Finally
            ' Closing in Finally also releases the file when a read throws partway through.
            If objFile IsNot Nothing Then objFile.Close()
        End Try

        Return retValue
    End Function
    ''' <summary>
    ''' Writes gDIV into slot 3 of every column whose slot 3 is still empty and leaves
    ''' already-tagged columns unchanged. For example, after 3 records are loaded and tagged "A",
    ''' loading 2 more and passing "B" tags only columns 3 and 4. The array must already exist; if
    ''' it is Nothing, GetLength throws and the error is rethrown with the method name prefixed.
    ''' </summary>
    Public Function 基022F4国WK_DIV(ByVal gDIV As String) As Boolean
        Dim retValue As Boolean

        Try
            For I As Integer = 0 To 様式22HF4WK.GetLength(1) - 1
                ' Passing an empty gDIV leaves these slots blank, so a later call will still tag
                ' the same columns.
                If 様式22HF4WK(3, I) = "" Then
                    様式22HF4WK(3, I) = gDIV
                End If
            Next

            ' Returns True whenever the loop finishes, including when the array has no columns.
            retValue = True


        Catch ex As Exception
            Throw New Exception("基022F4国WK_DIV " + ex.Message, ex)
        End Try

        Return retValue
    End Function
End Class
