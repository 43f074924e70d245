' Loads records from a comma-separated file, decoded as code page 932, into the shared
' two-dimensional string array 様式21HF4WK. New rows go after any rows already held, so several
' files can be accumulated. The first dimension is the slot (0 to 300) and the second is the
' record, because ReDim Preserve can only resize the last dimension. Each record's row is cleared,
' and selected fields are then copied to fixed slots, with slot 3 left empty. 基021F4国WK_DIV must
' run after a load to fill slot 3 in the newly read rows.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns False when the file is missing or holds no records, and True once at least one
    ''' record has been appended. A failure while reading is rethrown with the method name added in
    ''' front of the message.
    ''' </summary>
    Public Function 基021F4国WKIN(ByVal gFILE As String) As Boolean
        基021F4国WKIN = False
        Dim MyReader As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            If File.Exists(gFILE) = False Then
                Exit Function
            End If

            ' RECCNT is the number of records read minus one, so it is 0 on the first record.
            ' RECSU is the row where this file's first record lands.
            Dim RECCNT As Integer = -1
            Dim RECSU As Integer = 0

            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)

            MyReader.TextFieldType = FieldType.Delimited
            MyReader.SetDelimiters(",")

            Dim currentRow As String()
            If 様式21HF4WK Is Nothing Then
                ReDim 様式21HF4WK(300, 0)
                RECSU = 0
            Else
                ' When rows already exist, one empty row is added up front and RECSU points at it.
                ' For example, with 4 existing rows the new upper bound is 4, which gives 5 rows,
                ' and RECSU is 4.
                ReDim Preserve 様式21HF4WK(300, 様式21HF4WK.GetLength(1))
                RECSU = 様式21HF4WK.GetLength(1) - 1
            End If
            While Not MyReader.EndOfData
                currentRow = MyReader.ReadFields()
                Dim WK_CSV() As String = Nothing
                ' A 501-slot buffer lets the fixed field indexes below be read without bounds
                ' checks. Fields past index 499 are dropped, missing fields become empty, and
                ' commas, apostrophes and semicolons are removed from every field.
                ReDim WK_CSV(500)
                For I As Integer = 0 To 499
                    If I <= currentRow.Length - 1 Then WK_CSV(I) = currentRow(I).Replace(",", "").Replace("'", "").Replace(";", "") Else WK_CSV(I) = ""
                Next
                RECCNT = RECCNT + 1
                ' The first record uses the row prepared before the loop, and each later record
                ' grows the array by one row. With RECSU 4, the second record goes to row 5.
                If RECCNT > 0 Then
                    ReDim Preserve 様式21HF4WK(300, 様式21HF4WK.GetLength(1))
                End If
                ' Every slot is set to empty first, so skipped slots such as 3 hold empty strings.
                ' Fields 1 and 2 go to slots 1 and 2, and field 3 goes to slot 4. Fields 4–13,
                ' 36–46, 69–79 and 102–112 go to slots that step by 9, starting at 13, 5, 6 and 7.
                ' Fields 135–144 go to slots 193–202. Each value is trimmed at the end and its
                ' double quotes are removed.
                For X As Integer = 0 To 様式21HF4WK.GetLength(0) - 1
                    様式21HF4WK(X, RECCNT + RECSU) = ""
                Next
                様式21HF4WK(1, RECCNT + RECSU) = WK_CSV(1).TrimEnd.Replace("""", "")
                様式21HF4WK(2, RECCNT + RECSU) = WK_CSV(2).TrimEnd.Replace("""", "")
                様式21HF4WK(4, RECCNT + RECSU) = WK_CSV(3).TrimEnd.Replace("""", "")
                様式21HF4WK(13, RECCNT + RECSU) = WK_CSV(4).TrimEnd.Replace("""", "")
                様式21HF4WK(22, RECCNT + RECSU) = WK_CSV(5).TrimEnd.Replace("""", "")
                様式21HF4WK(31, RECCNT + RECSU) = WK_CSV(6).TrimEnd.Replace("""", "")
                様式21HF4WK(40, RECCNT + RECSU) = WK_CSV(7).TrimEnd.Replace("""", "")
                様式21HF4WK(49, RECCNT + RECSU) = WK_CSV(8).TrimEnd.Replace("""", "")
                様式21HF4WK(58, RECCNT + RECSU) = WK_CSV(9).TrimEnd.Replace("""", "")
                様式21HF4WK(67, RECCNT + RECSU) = WK_CSV(10).TrimEnd.Replace("""", "")
                様式21HF4WK(76, RECCNT + RECSU) = WK_CSV(11).TrimEnd.Replace("""", "")
                様式21HF4WK(85, RECCNT + RECSU) = WK_CSV(12).TrimEnd.Replace("""", "")
                様式21HF4WK(94, RECCNT + RECSU) = WK_CSV(13).TrimEnd.Replace("""", "")
                様式21HF4WK(5, RECCNT + RECSU) = WK_CSV(36).TrimEnd.Replace("""", "")
                様式21HF4WK(14, RECCNT + RECSU) = WK_CSV(37).TrimEnd.Replace("""", "")
                様式21HF4WK(23, RECCNT + RECSU) = WK_CSV(38).TrimEnd.Replace("""", "")
                様式21HF4WK(32, RECCNT + RECSU) = WK_CSV(39).TrimEnd.Replace("""", "")
                様式21HF4WK(41, RECCNT + RECSU) = WK_CSV(40).TrimEnd.Replace("""", "")
                様式21HF4WK(50, RECCNT + RECSU) = WK_CSV(41).TrimEnd.Replace("""", "")
                様式21HF4WK(59, RECCNT + RECSU) = WK_CSV(42).TrimEnd.Replace("""", "")
                様式21HF4WK(68, RECCNT + RECSU) = WK_CSV(43).TrimEnd.Replace("""", "")
                様式21HF4WK(77, RECCNT + RECSU) = WK_CSV(44).TrimEnd.Replace("""", "")
                様式21HF4WK(86, RECCNT + RECSU) = WK_CSV(45).TrimEnd.Replace("""", "")
                様式21HF4WK(95, RECCNT + RECSU) = WK_CSV(46).TrimEnd.Replace("""", "")
                様式21HF4WK(6, RECCNT + RECSU) = WK_CSV(69).TrimEnd.Replace("""", "")
                様式21HF4WK(15, RECCNT + RECSU) = WK_CSV(70).TrimEnd.Replace("""", "")
                様式21HF4WK(24, RECCNT + RECSU) = WK_CSV(71).TrimEnd.Replace("""", "")
                様式21HF4WK(33, RECCNT + RECSU) = WK_CSV(72).TrimEnd.Replace("""", "")
                様式21HF4WK(42, RECCNT + RECSU) = WK_CSV(73).TrimEnd.Replace("""", "")
                様式21HF4WK(51, RECCNT + RECSU) = WK_CSV(74).TrimEnd.Replace("""", "")
                様式21HF4WK(60, RECCNT + RECSU) = WK_CSV(75).TrimEnd.Replace("""", "")
                様式21HF4WK(69, RECCNT + RECSU) = WK_CSV(76).TrimEnd.Replace("""", "")
                様式21HF4WK(78, RECCNT + RECSU) = WK_CSV(77).TrimEnd.Replace("""", "")
                様式21HF4WK(87, RECCNT + RECSU) = WK_CSV(78).TrimEnd.Replace("""", "")
                様式21HF4WK(96, RECCNT + RECSU) = WK_CSV(79).TrimEnd.Replace("""", "")
                様式21HF4WK(7, RECCNT + RECSU) = WK_CSV(102).TrimEnd.Replace("""", "")
                様式21HF4WK(16, RECCNT + RECSU) = WK_CSV(103).TrimEnd.Replace("""", "")
                様式21HF4WK(25, RECCNT + RECSU) = WK_CSV(104).TrimEnd.Replace("""", "")
                様式21HF4WK(34, RECCNT + RECSU) = WK_CSV(105).TrimEnd.Replace("""", "")
                様式21HF4WK(43, RECCNT + RECSU) = WK_CSV(106).TrimEnd.Replace("""", "")
                様式21HF4WK(52, RECCNT + RECSU) = WK_CSV(107).TrimEnd.Replace("""", "")
                様式21HF4WK(61, RECCNT + RECSU) = WK_CSV(108).TrimEnd.Replace("""", "")
                様式21HF4WK(70, RECCNT + RECSU) = WK_CSV(109).TrimEnd.Replace("""", "")
                様式21HF4WK(79, RECCNT + RECSU) = WK_CSV(110).TrimEnd.Replace("""", "")
                様式21HF4WK(88, RECCNT + RECSU) = WK_CSV(111).TrimEnd.Replace("""", "")
                様式21HF4WK(97, RECCNT + RECSU) = WK_CSV(112).TrimEnd.Replace("""", "")
                様式21HF4WK(193, RECCNT + RECSU) = WK_CSV(135).TrimEnd.Replace("""", "")
                様式21HF4WK(194, RECCNT + RECSU) = WK_CSV(136).TrimEnd.Replace("""", "")
                様式21HF4WK(195, RECCNT + RECSU) = WK_CSV(137).TrimEnd.Replace("""", "")
                様式21HF4WK(196, RECCNT + RECSU) = WK_CSV(138).TrimEnd.Replace("""", "")
                様式21HF4WK(197, RECCNT + RECSU) = WK_CSV(139).TrimEnd.Replace("""", "")
                様式21HF4WK(198, RECCNT + RECSU) = WK_CSV(140).TrimEnd.Replace("""", "")
                様式21HF4WK(199, RECCNT + RECSU) = WK_CSV(141).TrimEnd.Replace("""", "")
                様式21HF4WK(200, RECCNT + RECSU) = WK_CSV(142).TrimEnd.Replace("""", "")
                様式21HF4WK(201, RECCNT + RECSU) = WK_CSV(143).TrimEnd.Replace("""", "")
                様式21HF4WK(202, RECCNT + RECSU) = WK_CSV(144).TrimEnd.Replace("""", "")
            End While
            ' An empty file gives back the row slot added above.
            If RECCNT < 0 Then ReDim Preserve 様式21HF4WK(300, RECSU - 1)
            MyReader.Close()
            ' An empty file leaves the array as it was and returns False.
            If RECCNT >= 0 Then
                基021F4国WKIN = True
            End If
            Exit Function
        Catch ex As Exception
            Throw New Exception("基021F4国WKIN " & ex.Message, ex)
        Finally
            ' Closing here also covers paths where an exception leaves the loop.
            If MyReader IsNot Nothing Then MyReader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Writes gDIV into slot 3 of every row where that slot is empty. Called right after
    ''' 基021F4国WKIN, it tags that file's rows while keeping values set by earlier calls. If the
    ''' array is Nothing, the resulting error is rethrown with the method name added in front.
    ''' </summary>
    Public Function 基021F4国WK_DIV(ByVal gDIV As String) As Boolean
        基021F4国WK_DIV = False
        Try
            For I As Integer = 0 To 様式21HF4WK.GetLength(1) - 1 Step 1
                If 様式21HF4WK(3, I) = "" Then 様式21HF4WK(3, I) = gDIV
            Next
            基021F4国WK_DIV = True
            Exit Function
        Catch ex As Exception
            Throw New Exception("基021F4国WK_DIV " & ex.Message, ex)
        End Try
    End Function
#Disable Warning BC42105 ' 関数はすべてのコード パスで値を返すわけではありません
#Disable Warning BC42105 ' 関数はすべてのコード パスで値を返すわけではありません
End Class
#Enable Warning BC42105 ' 関数はすべてのコード パスで値を返すわけではありません
#Enable Warning BC42105 ' 関数はすべてのコード パスで値を返すわけではありません
