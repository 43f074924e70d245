' Moves form data between worksheet arrays, indexed (slot, row), and the database. One function
' walks the rows of 様式21HF2WK and issues an UPDATE on 様式21HF2N for each row that meets two
' conditions: its prefecture and insurer pair is found in CONTL for the given year, and its slot 3
' holds 2. The other two functions work on 様式21HF32WK in turn. The loader appends one row per
' comma-separated record read from a Shift_JIS file and leaves slot 3 blank. The DIV function then
' stamps every blank slot 3 with a caller-given code, so calling them in pairs marks which load
' each row came from.
Imports CHKIB.COMMON
Imports CHKIB.ConstCls
Imports CHKIB.ErrorCls
Imports System.Text
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.TextFieldParser

Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Returns False only when the worksheet is Nothing; otherwise it returns True after the loop,
    ''' whether or not any row was updated. pﾈﾝﾄﾞ must parse as a date because it is reformatted as
    ''' yyyyMMdd for the CONTL lookup, so an unparseable value raises an exception that the Catch
    ''' wraps.
    ''' </summary>
    Public Function 基021F2続国入(ByVal pﾈﾝﾄﾞ As String) As Boolean

        基021F2続国入 = False

        Try

            If 様式21HF2WK Is Nothing Then
                Return False
            End If

            Dim strSQL As String = ""

            ' Rows run along the second dimension. Slot 1 is the prefecture number and slot 2 the
            ' insurer number, both passed through Val, so "13" and "013" give the same key and a
            ' blank gives 0.
            For i As Integer = 0 To 様式21HF2WK.GetLength(1) - 1

                '都道府県番号
                If 様式21HF2WK(0, i) Is Nothing OrElse 様式21HF2WK(1, i) = "" Then
                    ' The first row with no slot 0 or an empty prefecture number ends the scan, so
                    ' rows after such a gap are never written even if filled.
                    Exit For
                End If
                Dim Wcd As String = 様式21HF2WK(0, i)
                Dim W As String

                ' Only a row whose key makes the CONTL lookup return exactly 1 and whose slot 3
                ' equals 2 is written; other rows are left alone. And evaluates both sides, so the
                ' lookup runs for every scanned row.
                If ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") &
                                    "' AND TCD=" & Val(様式21HF2WK(1, i)) &
                                    " AND HCD=" & Val(様式21HF2WK(2, i)), 0) = 1 And 様式21HF2WK(3, i) = 2 Then

                    'パラメータ作成
                    W = ""
                    W = ""
                    strSQL = ""

                    strSQL += "UPDATE 様式21HF2N"
                    strSQL += "   SET "
                    ' Numeric columns go in unquoted through Val, which reads the leading number
                    ' and yields 0 when there is none; for example "12abc" becomes 12 and ""
                    ' becomes 0.
                    strSQL += W & "H001 = " & Val(様式21HF2WK(4, i))
                    W = ","
                    ' Text columns H01001 to H01009 take slots 5 to 13, each with single quotes
                    ' doubled so the value stays inside its SQL string literal.
                    strSQL += W & "H01001 = '" & Replace(様式21HF2WK(5, i), "'", "''") & "'"
                    W = ","
                    strSQL += W & "H01002 = '" & Replace(様式21HF2WK(6, i), "'", "''") & "'"
                    W = ","
                    strSQL += W & "H01003 = '" & Replace(様式21HF2WK(7, i), "'", "''") & "'"
                    W = ","
                    strSQL += W & "H01004 = '" & Replace(様式21HF2WK(8, i), "'", "''") & "'"
                    W = ","
                    strSQL += W & "H01005 = '" & Replace(様式21HF2WK(9, i), "'", "''") & "'"
                    W = ","
                    strSQL += W & "H01006 = '" & Replace(様式21HF2WK(10, i), "'", "''") & "'"
                    W = ","
                    strSQL += W & "H01007 = '" & Replace(様式21HF2WK(11, i), "'", "''") & "'"
                    W = ","
                    strSQL += W & "H01008 = '" & Replace(様式21HF2WK(12, i), "'", "''") & "'"
                    W = ","
                    strSQL += W & "H01009 = '" & Replace(様式21HF2WK(13, i), "'", "''") & "'"
                    W = ","
                    ' Slots 59 to 103 map in order onto H05601 through H06009, nine columns for
                    ' each group H056 to H060 (45 values); slots 14 to 58 are not written here.
                    strSQL += W & "H05601 = " & Val(様式21HF2WK(59, i))
                    W = ","
                    strSQL += W & "H05602 = " & Val(様式21HF2WK(60, i))
                    W = ","
                    strSQL += W & "H05603 = " & Val(様式21HF2WK(61, i))
                    W = ","
                    strSQL += W & "H05604 = " & Val(様式21HF2WK(62, i))
                    W = ","
                    strSQL += W & "H05605 = " & Val(様式21HF2WK(63, i))
                    W = ","
                    strSQL += W & "H05606 = " & Val(様式21HF2WK(64, i))
                    W = ","
                    strSQL += W & "H05607 = " & Val(様式21HF2WK(65, i))
                    W = ","
                    strSQL += W & "H05608 = " & Val(様式21HF2WK(66, i))
                    W = ","
                    strSQL += W & "H05609 = " & Val(様式21HF2WK(67, i))
                    W = ","
                    strSQL += W & "H05701 = " & Val(様式21HF2WK(68, i))
                    W = ","
                    strSQL += W & "H05702 = " & Val(様式21HF2WK(69, i))
                    W = ","
                    strSQL += W & "H05703 = " & Val(様式21HF2WK(70, i))
                    W = ","
                    strSQL += W & "H05704 = " & Val(様式21HF2WK(71, i))
                    W = ","
                    strSQL += W & "H05705 = " & Val(様式21HF2WK(72, i))
                    W = ","
                    strSQL += W & "H05706 = " & Val(様式21HF2WK(73, i))
                    W = ","
                    strSQL += W & "H05707 = " & Val(様式21HF2WK(74, i))
                    W = ","
                    strSQL += W & "H05708 = " & Val(様式21HF2WK(75, i))
                    W = ","
                    strSQL += W & "H05709 = " & Val(様式21HF2WK(76, i))
                    W = ","
                    strSQL += W & "H05801 = " & Val(様式21HF2WK(77, i))
                    W = ","
                    strSQL += W & "H05802 = " & Val(様式21HF2WK(78, i))
                    W = ","
                    strSQL += W & "H05803 = " & Val(様式21HF2WK(79, i))
                    W = ","
                    strSQL += W & "H05804 = " & Val(様式21HF2WK(80, i))
                    W = ","
                    strSQL += W & "H05805 = " & Val(様式21HF2WK(81, i))
                    W = ","
                    strSQL += W & "H05806 = " & Val(様式21HF2WK(82, i))
                    W = ","
                    strSQL += W & "H05807 = " & Val(様式21HF2WK(83, i))
                    W = ","
                    strSQL += W & "H05808 = " & Val(様式21HF2WK(84, i))
                    W = ","
                    strSQL += W & "H05809 = " & Val(様式21HF2WK(85, i))
                    W = ","
                    strSQL += W & "H05901 = " & Val(様式21HF2WK(86, i))
                    W = ","
                    strSQL += W & "H05902 = " & Val(様式21HF2WK(87, i))
                    W = ","
                    strSQL += W & "H05903 = " & Val(様式21HF2WK(88, i))
                    W = ","
                    strSQL += W & "H05904 = " & Val(様式21HF2WK(89, i))
                    W = ","
                    strSQL += W & "H05905 = " & Val(様式21HF2WK(90, i))
                    W = ","
                    strSQL += W & "H05906 = " & Val(様式21HF2WK(91, i))
                    W = ","
                    strSQL += W & "H05907 = " & Val(様式21HF2WK(92, i))
                    W = ","
                    strSQL += W & "H05908 = " & Val(様式21HF2WK(93, i))
                    W = ","
                    strSQL += W & "H05909 = " & Val(様式21HF2WK(94, i))
                    W = ","
                    strSQL += W & "H06001 = " & Val(様式21HF2WK(95, i))
                    W = ","
                    strSQL += W & "H06002 = " & Val(様式21HF2WK(96, i))
                    W = ","
                    strSQL += W & "H06003 = " & Val(様式21HF2WK(97, i))
                    W = ","
                    strSQL += W & "H06004 = " & Val(様式21HF2WK(98, i))
                    W = ","
                    strSQL += W & "H06005 = " & Val(様式21HF2WK(99, i))
                    W = ","
                    strSQL += W & "H06006 = " & Val(様式21HF2WK(100, i))
                    W = ","
                    strSQL += W & "H06007 = " & Val(様式21HF2WK(101, i))
                    W = ","
                    strSQL += W & "H06008 = " & Val(様式21HF2WK(102, i))
                    W = ","
                    strSQL += W & "H06009 = " & Val(様式21HF2WK(103, i))
                    W = ","
                    ' The five columns H056I to H060I come from slots 199 to 203.
                    strSQL += W & "H056I = " & Val(様式21HF2WK(199, i))
                    W = ","
                    strSQL += W & "H057I = " & Val(様式21HF2WK(200, i))
                    W = ","
                    strSQL += W & "H058I = " & Val(様式21HF2WK(201, i))
                    W = ","
                    strSQL += W & "H059I = " & Val(様式21HF2WK(202, i))
                    W = ","
                    strSQL += W & "H060I = " & Val(様式21HF2WK(203, i))
                    W = ","
                    strSQL += " WHERE "
                    ' The year is matched as the raw pﾈﾝﾄﾞ text, not the yyyyMMdd form used for
                    ' CONTL, so only rows whose 年度 equals the string as passed are updated.
                    strSQL += "年度 = '" & pﾈﾝﾄﾞ.Replace("'", "''") & "'"
                    strSQL += " AND 都道府県番号 = " & Val(様式21HF2WK(1, i))
                    strSQL += " AND 保険者番号 = " & Val(様式21HF2WK(2, i))

                    ' Each qualifying row is sent as its own statement, one per loop pass.
                    Dim rtn As Integer = DBC.ExecuteSql5(strSQL)

                End If

            Next

            Return True

        Catch ex As Exception
            ' The method name is prefixed to the message, and the original exception is kept as
            ' the inner exception.
            Throw New Exception("基021F2続国入 " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Appends one row of 様式21HF32WK per CSV record, a header line included. Returns True only if
    ''' the file yielded at least one record; a missing file returns False with the array unchanged.
    ''' </summary>
    Public Function 基021F32国WKIN(ByVal gFILE As String) As Boolean

        基021F32国WKIN = False

        Dim parser As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try

            If Not File.Exists(gFILE) Then
                Return False
            End If

            Dim 行数 As Integer = -1
            Dim 分割数 As Integer = 0

            ' Code page 932 is Shift_JIS, so the file is decoded as Japanese text.
            Dim SJIS As Encoding = Encoding.GetEncoding(932)
            parser = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, SJIS)

            ' 区切り方が 区切り文字 を指定
            parser.TextFieldType = FileIO.FieldType.Delimited
            ' カンマ区切り
            parser.SetDelimiters(",")

            ' The array first gets one extra row past its current end, so the first record always
            ' has a target. For example, with 3 existing rows it grows to 4 rows, and 分割数 becomes
            ' 3, the index of the first new row.
            If 様式21HF32WK Is Nothing Then
                ReDim 様式21HF32WK(300, 0)
            Else
                ReDim Preserve 様式21HF32WK(300, 様式21HF32WK.GetLength(1))
            End If

            分割数 = 様式21HF32WK.GetLength(1) - 1

            While parser.EndOfData = False

                Dim field As String() = parser.ReadFields
                Dim Csplit() As String = Nothing

                ' Csplit has 501 entries but only 0 to 499 are filled, so missing trailing fields
                ' read as "" and fields beyond index 499 are dropped. Commas, single quotes and
                ' semicolons are stripped from every field.
                ReDim Csplit(500)

                For i As Integer = 0 To 499
                    If Not i > field.Length - 1 Then
                        Csplit(i) = field(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        Csplit(i) = ""
                    End If
                Next

                行数 = 行数 + 1

                ' The first record uses the row reserved before the loop; each later record adds a
                ' row and writes to 行数 + 分割数. Continuing the example, the second record grows the
                ' array to 5 rows and fills row 4.
                If 行数 > 0 Then
                    ReDim Preserve 様式21HF32WK(300, 様式21HF32WK.GetLength(1))
                End If

                ' All 301 slots of the row are reset to "" before mapping, which leaves slot 3
                ' blank for 基021F32国WK_DIV. CSV fields 1 and 2 go to slots 1 and 2. Fields 12 to
                ' 19 go to slots 4, 67, 76, 85, 94, 98, 102 and 106, and the runs starting at
                ' fields 29, 46 and 63 each shift those slots up by one more. Field 71 goes to
                ' slot 110. TrimEnd with an empty array strips trailing white space, and double
                ' quotes are removed.
                For i As Integer = 0 To 様式21HF32WK.GetLength(0) - 1
                    様式21HF32WK(i, 行数 + 分割数) = ""
                Next

                様式21HF32WK(1, 行数 + 分割数) = Csplit(1).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(2, 行数 + 分割数) = Csplit(2).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(4, 行数 + 分割数) = Csplit(12).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(67, 行数 + 分割数) = Csplit(13).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(76, 行数 + 分割数) = Csplit(14).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(85, 行数 + 分割数) = Csplit(15).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(94, 行数 + 分割数) = Csplit(16).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(98, 行数 + 分割数) = Csplit(17).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(102, 行数 + 分割数) = Csplit(18).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(106, 行数 + 分割数) = Csplit(19).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(5, 行数 + 分割数) = Csplit(29).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(68, 行数 + 分割数) = Csplit(30).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(77, 行数 + 分割数) = Csplit(31).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(86, 行数 + 分割数) = Csplit(32).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(95, 行数 + 分割数) = Csplit(33).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(99, 行数 + 分割数) = Csplit(34).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(103, 行数 + 分割数) = Csplit(35).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(107, 行数 + 分割数) = Csplit(36).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(6, 行数 + 分割数) = Csplit(46).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(69, 行数 + 分割数) = Csplit(47).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(78, 行数 + 分割数) = Csplit(48).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(87, 行数 + 分割数) = Csplit(49).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(96, 行数 + 分割数) = Csplit(50).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(100, 行数 + 分割数) = Csplit(51).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(104, 行数 + 分割数) = Csplit(52).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(108, 行数 + 分割数) = Csplit(53).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(7, 行数 + 分割数) = Csplit(63).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(70, 行数 + 分割数) = Csplit(64).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(79, 行数 + 分割数) = Csplit(65).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(88, 行数 + 分割数) = Csplit(66).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(97, 行数 + 分割数) = Csplit(67).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(101, 行数 + 分割数) = Csplit(68).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(105, 行数 + 分割数) = Csplit(69).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(109, 行数 + 分割数) = Csplit(70).TrimEnd(New Char() {}).Replace("""", "")
                様式21HF32WK(110, 行数 + 分割数) = Csplit(71).TrimEnd(New Char() {}).Replace("""", "")

            End While

            ' With no records, 行数 is still -1 and the reserved row is dropped, restoring the
            ' earlier row count (3 rows in the example).
            If 行数 < 0 Then ReDim Preserve 様式21HF32WK(300, 分割数 - 1)
            parser.Close()

            If 行数 >= 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New Exception("基021F32国WKIN " & ex.Message, ex)
        Finally
            ' Finally closes the parser on the exception path as well as after a normal read; it
            ' stays Nothing when the file was missing.
            If parser IsNot Nothing Then
                parser.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Fills slot 3 of every row that is still blank with gDIV. Rows loaded by earlier calls keep
    ''' their code, and only rows added since then receive this one. If 様式21HF32WK is Nothing,
    ''' GetLength throws and the error is wrapped below.
    ''' </summary>
    Public Function 基021F32国WK_DIV(ByVal gDIV As String) As Boolean

        基021F32国WK_DIV = False

        Try

            For i As Integer = 0 To 様式21HF32WK.GetLength(1) - 1

                If 様式21HF32WK(3, i) = "" Then
                    様式21HF32WK(3, i) = gDIV
                End If

            Next

            ' True is returned even when no row was blank.
            Return True

        Catch ex As Exception
            Throw New Exception("基021F32国WK_DIV " & ex.Message, ex)
        End Try

    End Function
End Class
