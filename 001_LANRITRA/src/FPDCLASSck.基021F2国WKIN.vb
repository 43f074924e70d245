Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports System.Globalization

Partial Public Class FPDCLASSck

#Region "基021F2国"

    '基021F2国入力 ************************************************************************/
    Public Function 基021F2国WKIN(ByVal gFILE As String) As Boolean
        ' Reads a Shift-JIS CSV into 様式21HF2WK, one row per line, and appends it after any rows
        ' already loaded. It returns False when the file is missing or has no lines, True
        ' otherwise, and rethrows any error with the method name prefixed.
        Dim ret As Boolean = False
        Dim cFl As TextFieldParser = Nothing
        Try
            If System.IO.File.Exists(gFILE) = False Then
                Return False
            End If

            '対象データのロード
            Dim iX As Integer = -1
            ' mixPos becomes the number of rows that existed before this call, so record iX of
            ' this file lands at row iX + mixPos.
            Dim mixPos As Integer = 0    'データの最後に追加する

            '文字エンコードを指定
            Dim Sjis As Encoding = Encoding.GetEncoding(932)
            cFl = New TextFieldParser(gFILE, Sjis)
            cFl.TextFieldType = FieldType.Delimited
            cFl.SetDelimiters(",")

            ' One spare row is reserved up front. For example, with 4 rows loaded (0 to 3), the
            ' array grows to 5 and mixPos becomes 4. The first record of this file therefore goes
            ' to row 4.
            If 様式21HF2WK Is Nothing Then
                ReDim 様式21HF2WK(300, 0)
                mixPos = 0
            Else
                ReDim Preserve 様式21HF2WK(300, 様式21HF2WK.GetLength(1))
                mixPos = 様式21HF2WK.GetLength(1) - 1
            End If

            ' Every line becomes a row, including a header line if the file has one.
            Do Until cFl.EndOfData

                Dim cField As String() = cFl.ReadFields()
                Dim strWork1 As String() = Nothing
                ' The fields are padded to a fixed width, so a short line reads its missing
                ' columns as "" instead of failing on the fixed indices below. Fields past 499 are
                ' dropped, and commas, apostrophes and semicolons are stripped.
                ReDim strWork1(500)
                For ix1 As Integer = 0 To 499
                    If ix1 <= cField.Length - 1 Then
                        strWork1(ix1) = cField(ix1).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        strWork1(ix1) = ""
                    End If
                Next

                ' iX starts at -1, so the first record uses the reserved row and each later record
                ' adds one more.
                iX += 1
                '２レコード目以降は列数分の要素を確保
                If iX > 0 Then
                    ReDim Preserve 様式21HF2WK(300, 様式21HF2WK.GetLength(1))
                End If

                ' ReDim Preserve leaves new slots as Nothing, so the whole row is set to "".
                ' Unmapped slots such as 0 and 3 then read as empty.
                For ix1 As Integer = 0 To 様式21HF2WK.GetLength(0) - 1
                    様式21HF2WK(ix1, iX + mixPos) = ""
                Next

                様式21HF2WK(1, iX + mixPos) = strWork1(1).TrimEnd.Replace(Chr(34), "") '都道府県番号
                様式21HF2WK(2, iX + mixPos) = strWork1(2).TrimEnd.Replace(Chr(34), "") '保険者番号
                様式21HF2WK(4, iX + mixPos) = strWork1(3).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(5, iX + mixPos) = strWork1(4).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(59, iX + mixPos) = strWork1(5).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(68, iX + mixPos) = strWork1(6).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(77, iX + mixPos) = strWork1(7).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(86, iX + mixPos) = strWork1(8).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(95, iX + mixPos) = strWork1(9).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(6, iX + mixPos) = strWork1(10).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(60, iX + mixPos) = strWork1(11).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(69, iX + mixPos) = strWork1(12).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(78, iX + mixPos) = strWork1(13).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(87, iX + mixPos) = strWork1(14).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(96, iX + mixPos) = strWork1(15).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(7, iX + mixPos) = strWork1(16).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(61, iX + mixPos) = strWork1(17).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(70, iX + mixPos) = strWork1(18).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(79, iX + mixPos) = strWork1(19).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(88, iX + mixPos) = strWork1(20).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(97, iX + mixPos) = strWork1(21).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(8, iX + mixPos) = strWork1(22).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(62, iX + mixPos) = strWork1(23).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(71, iX + mixPos) = strWork1(24).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(80, iX + mixPos) = strWork1(25).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(89, iX + mixPos) = strWork1(26).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(98, iX + mixPos) = strWork1(27).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(199, iX + mixPos) = strWork1(28).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(200, iX + mixPos) = strWork1(29).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(201, iX + mixPos) = strWork1(30).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(202, iX + mixPos) = strWork1(31).TrimEnd.Replace(Chr(34), "")
                様式21HF2WK(203, iX + mixPos) = strWork1(32).TrimEnd.Replace(Chr(34), "")

            Loop
            ' If the file gave no record, the reserved row is removed again. If the array was
            ' Nothing before the call, it is left with no rows rather than Nothing.
            If iX < 0 Then ReDim Preserve 様式21HF2WK(300, mixPos - 1)
            cFl.Close()

            ' iX stays -1 only when no line was read.
            If iX >= 0 Then
                ret = True
            End If

        Catch ex As Exception
            Throw New Exception("基021F2国WKIN " & ex.Message, ex)
        Finally
            If cFl IsNot Nothing Then
                cFl.Close()
            End If
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Writes gDIV into slot 3 of every row where that slot is still "". Rows tagged by earlier
    ''' calls keep their code, so this is meant to run after each load.
    ''' </summary>
    Public Function 基021F2国WK_DIV(ByVal gDIV As String) As Boolean

        Dim ret As Boolean = False
        Try

            ' If the array was never loaded it is Nothing, and GetLength throws here. The error
            ' comes back wrapped.
            For ix1 As Integer = 0 To 様式21HF2WK.GetLength(1) - 1
                If 様式21HF2WK(3, ix1) = "" Then
                    様式21HF2WK(3, ix1) = gDIV
                End If

            Next
            ret = True
        Catch ex As Exception
            Throw New Exception("基021F2国WK_DIV " & ex.Message, ex)
        Finally
        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Writes each loaded row back to 様式21HF2 with one UPDATE per row. A row is written only when
    ''' the CONTL lookup for its year, prefecture and insurer yields 1 and its slot 3 is 1. Returns
    ''' False if nothing was loaded, and True once every row has been visited.
    ''' </summary>
    Public Function 基021F2国入(ByVal pﾈﾝﾄﾞ As String) As Boolean
        Dim ret As Boolean = False
        Try
            If 様式21HF2WK Is Nothing Then
                Return False
            End If

            Dim wSql As String = ""

            ' The loop stops at the first row whose slot 0 is Nothing or whose slot 1 is empty, so
            ' no row after it is written.
            For iX As Integer = 0 To 様式21HF2WK.GetLength(1) - 1
                If 様式21HF2WK(0, iX) Is Nothing OrElse 様式21HF2WK(1, iX) = "" Then
                    Exit For
                End If

                Dim wKEY As String = ""
                ' Long.Parse turns the codes into plain integers, so " 07" becomes "7". Text that
                ' isn't numeric throws and ends the whole run.
                Dim wTCD As String = Long.Parse(様式21HF2WK(1, iX), NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
                Dim wHCD As String = Long.Parse(様式21HF2WK(2, iX), NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
                ' NENDO is matched in yyyyMMdd form, so "2023/04/01" becomes "20230401". The WHERE
                ' clause below matches 年度 against pﾈﾝﾄﾞ as passed. Slot 3 goes through CDbl, so a
                ' row that 基021F2国WK_DIV never tagged throws here.
                If CDbl(ワーク参照2("CONTL", "SEL", "NENDO='" & DateTime.Parse(pﾈﾝﾄﾞ).ToString("yyyyMMdd") & "'" &
                               " AND TCD=" & wTCD & " AND HCD=" & wHCD, 0)) = 1 And
                   CDbl(様式21HF2WK(3, iX)) = 1 Then

                    ' wKEY is empty before the first column and a comma afterwards, so the SET
                    ' list needs no leading separator.
                    wKEY = ""
                    wSql = ""
                    wSql = wSql & "UPDATE 様式21HF2"
                    wSql = wSql & "   SET "
                    ' Val turns empty or non-numeric text into 0, so numeric columns never raise
                    ' an error for bad figures.
                    wSql = wSql & wKEY & "H001 = " & Val(様式21HF2WK(4, iX))
                    wKEY = ","
                    ' Text columns are written inside single quotes. Slots 9 to 13 are not filled
                    ' by 基021F2国WKIN, so those columns receive "".
                    wSql = wSql & wKEY & "H01001 = '" & 様式21HF2WK(5, iX) & "'"
                    wKEY = ","
                    wSql = wSql & wKEY & "H01002 = '" & 様式21HF2WK(6, iX) & "'"
                    wKEY = ","
                    wSql = wSql & wKEY & "H01003 = '" & 様式21HF2WK(7, iX) & "'"
                    wKEY = ","
                    wSql = wSql & wKEY & "H01004 = '" & 様式21HF2WK(8, iX) & "'"
                    wKEY = ","
                    wSql = wSql & wKEY & "H01005 = '" & 様式21HF2WK(9, iX) & "'"
                    wKEY = ","
                    wSql = wSql & wKEY & "H01006 = '" & 様式21HF2WK(10, iX) & "'"
                    wKEY = ","
                    wSql = wSql & wKEY & "H01007 = '" & 様式21HF2WK(11, iX) & "'"
                    wKEY = ","
                    wSql = wSql & wKEY & "H01008 = '" & 様式21HF2WK(12, iX) & "'"
                    wKEY = ","
                    wSql = wSql & wKEY & "H01009 = '" & 様式21HF2WK(13, iX) & "'"
                    wKEY = ","
                    ' Slots 59 to 103 fill H056xx to H060xx in blocks of nine, so H05805 reads
                    ' slot 77 + 4 = 81. Positions the loader leaves empty, such as 63 to 67, are
                    ' written as 0.
                    wSql = wSql & wKEY & "H05601 = " & Val(様式21HF2WK(59, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05602 = " & Val(様式21HF2WK(60, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05603 = " & Val(様式21HF2WK(61, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05604 = " & Val(様式21HF2WK(62, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05605 = " & Val(様式21HF2WK(63, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05606 = " & Val(様式21HF2WK(64, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05607 = " & Val(様式21HF2WK(65, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05608 = " & Val(様式21HF2WK(66, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05609 = " & Val(様式21HF2WK(67, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05701 = " & Val(様式21HF2WK(68, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05702 = " & Val(様式21HF2WK(69, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05703 = " & Val(様式21HF2WK(70, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05704 = " & Val(様式21HF2WK(71, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05705 = " & Val(様式21HF2WK(72, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05706 = " & Val(様式21HF2WK(73, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05707 = " & Val(様式21HF2WK(74, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05708 = " & Val(様式21HF2WK(75, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05709 = " & Val(様式21HF2WK(76, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05801 = " & Val(様式21HF2WK(77, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05802 = " & Val(様式21HF2WK(78, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05803 = " & Val(様式21HF2WK(79, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05804 = " & Val(様式21HF2WK(80, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05805 = " & Val(様式21HF2WK(81, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05806 = " & Val(様式21HF2WK(82, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05807 = " & Val(様式21HF2WK(83, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05808 = " & Val(様式21HF2WK(84, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05809 = " & Val(様式21HF2WK(85, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05901 = " & Val(様式21HF2WK(86, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05902 = " & Val(様式21HF2WK(87, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05903 = " & Val(様式21HF2WK(88, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05904 = " & Val(様式21HF2WK(89, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05905 = " & Val(様式21HF2WK(90, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05906 = " & Val(様式21HF2WK(91, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05907 = " & Val(様式21HF2WK(92, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05908 = " & Val(様式21HF2WK(93, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H05909 = " & Val(様式21HF2WK(94, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H06001 = " & Val(様式21HF2WK(95, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H06002 = " & Val(様式21HF2WK(96, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H06003 = " & Val(様式21HF2WK(97, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H06004 = " & Val(様式21HF2WK(98, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H06005 = " & Val(様式21HF2WK(99, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H06006 = " & Val(様式21HF2WK(100, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H06007 = " & Val(様式21HF2WK(101, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H06008 = " & Val(様式21HF2WK(102, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H06009 = " & Val(様式21HF2WK(103, iX))
                    wKEY = ","
                    ' The H0nnI columns take slots 199 to 203, not values from the blocks above.
                    wSql = wSql & wKEY & "H056I = " & Val(様式21HF2WK(199, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H057I = " & Val(様式21HF2WK(200, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H058I = " & Val(様式21HF2WK(201, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H059I = " & Val(様式21HF2WK(202, iX))
                    wKEY = ","
                    wSql = wSql & wKEY & "H060I = " & Val(様式21HF2WK(203, iX))
                    wKEY = ","
                    ' The row is identified by year, prefecture number and insurer number. The two
                    ' numbers use the normalised values from 368.
                    wSql = wSql & " WHERE "
                    wSql = wSql & "年度 = '" & pﾈﾝﾄﾞ & "'"
                    wSql = wSql & " AND 都道府県番号 = " & wTCD
                    wSql = wSql & " AND 保険者番号 = " & wHCD

                    ' Its return value is not read, so the method carries on whether or not a row
                    ' matched.
                    DBC.ExecuteSql5(wSql)

                End If

            Next iX

            ' True means every row was visited, not that any update was made.
            ret = True
        Catch ex As Exception
            Throw New Exception("基021F2国入 " & ex.Message, ex)
        Finally
        End Try
        Return ret

    End Function

#End Region

End Class
