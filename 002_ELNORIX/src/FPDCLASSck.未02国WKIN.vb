Imports Microsoft.VisualBasic.FileIO

Partial Public Class FPDCLASSck


    ''' <summary>
    ''' Reads a comma-separated Shift_JIS file (code page 932) into 様式2MWK, one column per input
    ''' line. Returns False when the file does not exist and True when at least one line was read.
    ''' An existing file with no lines returns False but still leaves one extra, empty column in the
    ''' array.
    ''' </summary>
    Public Function 未02国WKIN(ByVal gFILE As String) As Boolean
        未02国WKIN = False
        Try
            ' The check returns before the array is touched, so a missing file leaves 様式2MWK
            ' exactly as it was.
            If IO.File.Exists(gFILE) = False Then Return False

            ' gROW counts lines read, starting at -1 so the first line gives 0. gCOLmax is the
            ' column that receives the first line of this file, so line n lands in column gCOLmax
            ' + n.
            Dim gROW As Integer = -1
            Dim gCOLmax As Integer = 0

            Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            Using tfp As New TextFieldParser(gFILE, sjisEnc)

            tfp.TextFieldType = FieldType.Delimited
            tfp.SetDelimiters(",")

            ' On the first call the array is created with one column and filling starts at column
            ' 0. On later calls one column is appended and filling starts there, which keeps the
            ' data of earlier files. Example: with 4 columns present the array becomes 5 wide and
            ' gCOLmax is 4. The file's second line then grows it to 6 columns and lands in column
            ' 5.
            If 様式2MWK Is Nothing Then
                ReDim 様式2MWK(300, 0)
                gCOLmax = 0
            Else
                ReDim Preserve 様式2MWK(300, 様式2MWK.GetLength(1))
                gCOLmax = 様式2MWK.GetLength(1) - 1
            End If

            While tfp.EndOfData = False
                Dim currentRow = tfp.ReadFields
                ' After Erase and ReDim Preserve the buffer again has 500 empty slots, which the
                ' loop below fills completely.
                Dim 支払キー(0 To 499) As String
                Erase 支払キー
                ReDim Preserve 支払キー(0 To 499)
                ' Fields present on the line lose every comma, single quote and semicolon.
                ' Positions past the end of the line get "", so later indexing never meets
                ' Nothing. Fields beyond the 500th are ignored.
                For i As Integer = 0 To 499
                    If i <= currentRow.Length - 1 Then
                        支払キー(i) = currentRow(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        支払キー(i) = ""
                    End If
                Next
                ' The first line reuses the column prepared above, and each later line appends one
                ' more column before it is written.
                gROW = gROW + 1
                If gROW > 0 Then
                    ReDim Preserve 様式2MWK(300, 様式2MWK.GetLength(1))
                End If
                ' Every one of the 301 rows in the new column is set to "" first, so rows this
                ' method does not fill read as "" rather than Nothing.
                For i As Integer = 0 To 様式2MWK.GetLength(0) - 1
                    様式2MWK(i, gROW + gCOLmax) = ""
                Next

                Dim j As Integer
                ' Rows 0 to 14 take fields 0 to 14 in order, each trimmed at the end and stripped
                ' of double quotes. Against the 様式2MWK layout in WORK_SET that runs from year to
                ' M032, and row 15, 省令8条, stays "".
                j = 0
                '            I - （１）　保険者情報
                様式2MWK(j, gROW + gCOLmax) = 支払キー(j + 0).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 1, gROW + gCOLmax) = 支払キー(j + 1).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 2, gROW + gCOLmax) = 支払キー(j + 2).TrimEnd().Replace(ControlChars.Quote, "")

                'I - （２）施設・事業者等の情報（当該様式で繰入金を充当している事業について入力）
                様式2MWK(j + 3, gROW + gCOLmax) = 支払キー(j + 3).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 4, gROW + gCOLmax) = 支払キー(j + 4).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 5, gROW + gCOLmax) = 支払キー(j + 5).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 6, gROW + gCOLmax) = 支払キー(j + 6).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 7, gROW + gCOLmax) = 支払キー(j + 7).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 8, gROW + gCOLmax) = 支払キー(j + 8).TrimEnd().Replace(ControlChars.Quote, "")

                'I - （３）充当額
                様式2MWK(j + 9, gROW + gCOLmax) = 支払キー(j + 9).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 10, gROW + gCOLmax) = 支払キー(j + 10).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 11, gROW + gCOLmax) = 支払キー(j + 11).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 12, gROW + gCOLmax) = 支払キー(j + 12).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 13, gROW + gCOLmax) = 支払キー(j + 13).TrimEnd().Replace(ControlChars.Quote, "")
                様式2MWK(j + 14, gROW + gCOLmax) = 支払キー(j + 14).TrimEnd().Replace(ControlChars.Quote, "")

            End While
            tfp.Close()
            End Using

            '1行あり
            If gROW >= 0 Then
                未02国WKIN = True
            End If

        Catch ex As Exception
            ' Any read error, including a line the parser cannot split, is rethrown as a
            ' SystemException whose message starts with the method name.
            Throw New SystemException("未02国WKIN " & ex.Message, ex)

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Uses the same reading, column growth and return rules as 未02国WKIN, but writes into 様式7MWK.
    ''' </summary>
    Public Function 未07国WKIN(ByVal gFILE As String) As Boolean
        未07国WKIN = False
        Try
            If IO.File.Exists(gFILE) = False Then Return False

            Dim gROW As Integer = -1
            Dim gCOLmax As Integer = 0

            Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            Using tfp As New TextFieldParser(gFILE, sjisEnc)

            tfp.TextFieldType = FieldType.Delimited
            tfp.SetDelimiters(",")

            If 様式7MWK Is Nothing Then
                ReDim 様式7MWK(300, 0)
                gCOLmax = 0
            Else
                ReDim Preserve 様式7MWK(300, 様式7MWK.GetLength(1))
                gCOLmax = 様式7MWK.GetLength(1) - 1
            End If

            While tfp.EndOfData = False
                Dim currentRow = tfp.ReadFields
                Dim 支払キー(0 To 499) As String
                Erase 支払キー
                ReDim Preserve 支払キー(0 To 499)
                For i As Integer = 0 To 499
                    If i <= currentRow.Length - 1 Then
                        支払キー(i) = currentRow(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        支払キー(i) = ""
                    End If
                Next
                gROW = gROW + 1
                If gROW > 0 Then
                    ReDim Preserve 様式7MWK(300, 様式7MWK.GetLength(1))
                End If
                For i As Integer = 0 To 様式7MWK.GetLength(0) - 1
                    様式7MWK(i, gROW + gCOLmax) = ""
                Next

                Dim j As Integer
                ' Rows 0 to 19 take fields 0 to 19. Against the 様式7MWK layout in WORK_SET they run
                ' from year to M037, and row 20, 省令8条, stays "".
                j = 0
                'IV - （１）　保険者情報
                様式7MWK(j, gROW + gCOLmax) = 支払キー(j + 0).TrimEnd().Replace(ControlChars.Quote, "")
                様式7MWK(j + 1, gROW + gCOLmax) = 支払キー(j + 1).TrimEnd().Replace(ControlChars.Quote, "")
                様式7MWK(j + 2, gROW + gCOLmax) = 支払キー(j + 2).TrimEnd().Replace(ControlChars.Quote, "")

                'IV - （２）繰り入れにより歳出の削減が行われる施設・事業者の情報（その１）
                様式7MWK(j + 3, gROW + gCOLmax) = 支払キー(j + 3).TrimEnd().Replace(ControlChars.Quote, "")
                様式7MWK(j + 4, gROW + gCOLmax) = 支払キー(j + 4).TrimEnd().Replace(ControlChars.Quote, "")
                様式7MWK(j + 5, gROW + gCOLmax) = 支払キー(j + 5).TrimEnd().Replace(ControlChars.Quote, "")
                様式7MWK(j + 6, gROW + gCOLmax) = 支払キー(j + 6).TrimEnd().Replace(ControlChars.Quote, "")
                様式7MWK(j + 7, gROW + gCOLmax) = 支払キー(j + 7).TrimEnd().Replace(ControlChars.Quote, "")
                様式7MWK(j + 8, gROW + gCOLmax) = 支払キー(j + 8).TrimEnd().Replace(ControlChars.Quote, "")

                'IV - （３）　繰入金が一義的に削減する額（その１）
                様式7MWK(j + 9, gROW + gCOLmax) = 支払キー(j + 9).TrimEnd().Replace(ControlChars.Quote, "")
                様式7MWK(j + 10, gROW + gCOLmax) = 支払キー(j + 10).TrimEnd().Replace(ControlChars.Quote, "")
                様式7MWK(j + 11, gROW + gCOLmax) = 支払キー(j + 11).TrimEnd().Replace(ControlChars.Quote, "")
                様式7MWK(j + 12, gROW + gCOLmax) = 支払キー(j + 12).TrimEnd().Replace(ControlChars.Quote, "")
                様式7MWK(j + 13, gROW + gCOLmax) = 支払キー(j + 13).TrimEnd().Replace(ControlChars.Quote, "")
                '繰入金額累計
                様式7MWK(j + 14, gROW + gCOLmax) = 支払キー(j + 14).TrimEnd().Replace(ControlChars.Quote, "")
                '効果相当額算定額
                様式7MWK(j + 15, gROW + gCOLmax) = 支払キー(j + 15).TrimEnd().Replace(ControlChars.Quote, "")
                '効果相当額算定額(上限額)
                様式7MWK(j + 16, gROW + gCOLmax) = 支払キー(j + 16).TrimEnd().Replace(ControlChars.Quote, "")
                '効果相当額
                様式7MWK(j + 17, gROW + gCOLmax) = 支払キー(j + 17).TrimEnd().Replace(ControlChars.Quote, "")
                '効果相当額算定額(その他の事業の額)
                様式7MWK(j + 18, gROW + gCOLmax) = 支払キー(j + 18).TrimEnd().Replace(ControlChars.Quote, "")
                '効果相当額合計
                様式7MWK(j + 19, gROW + gCOLmax) = 支払キー(j + 19).TrimEnd().Replace(ControlChars.Quote, "")


            End While
            tfp.Close()
            End Using

            '1行あり
            If gROW >= 0 Then
                未07国WKIN = True
            End If

        Catch ex As Exception
            Throw New SystemException("未07国WKIN " & ex.Message, ex)

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Uses the same reading, column growth and return rules again, this time into 繰入金額表WK, filling
    ''' rows 0 to 19.
    ''' </summary>
    Public Function 未繰入国WKIN(ByVal gFILE As String) As Boolean
        未繰入国WKIN = False
        Try
            If IO.File.Exists(gFILE) = False Then Return False

            Dim gROW As Integer = -1
            Dim gCOLmax As Integer = 0

            Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            Using tfp As New TextFieldParser(gFILE, sjisEnc)

            tfp.TextFieldType = FieldType.Delimited
            tfp.SetDelimiters(",")

            If 繰入金額表WK Is Nothing Then
                ReDim 繰入金額表WK(300, 0)
                gCOLmax = 0
            Else
                ReDim Preserve 繰入金額表WK(300, 繰入金額表WK.GetLength(1))
                gCOLmax = 繰入金額表WK.GetLength(1) - 1
            End If

            While tfp.EndOfData = False
                Dim currentRow = tfp.ReadFields
                Dim 支払キー(0 To 499) As String
                Erase 支払キー
                ReDim Preserve 支払キー(0 To 499)
                For i As Integer = 0 To 499
                    If i <= currentRow.Length - 1 Then
                        支払キー(i) = currentRow(i).Replace(",", "").Replace("'", "").Replace(";", "")
                    Else
                        支払キー(i) = ""
                    End If
                Next
                gROW = gROW + 1
                If gROW > 0 Then
                    ReDim Preserve 繰入金額表WK(300, 繰入金額表WK.GetLength(1))
                End If
                For i As Integer = 0 To 繰入金額表WK.GetLength(0) - 1
                    繰入金額表WK(i, gROW + gCOLmax) = ""
                Next

                Dim j As Integer
                j = 0
                '1.本来充当して歳出を減少させるべき一般の事業の情報
                繰入金額表WK(j, gROW + gCOLmax) = 支払キー(j + 0).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 1, gROW + gCOLmax) = 支払キー(j + 1).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 2, gROW + gCOLmax) = 支払キー(j + 2).TrimEnd().Replace(ControlChars.Quote, "")

                ' From here the field index runs one ahead of the row: input field 3 is not
                ' copied, and rows 3 to 19 take fields 4 to 20. Example: a line whose fields 3 and
                ' 4 are "a" and "b" puts "b" in row 3, and "a" appears nowhere.
                j = 3
                '1.本来充当して歳出を減少させるべき一般の事業の情報
                繰入金額表WK(j + 0, gROW + gCOLmax) = 支払キー(j + 1).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 1, gROW + gCOLmax) = 支払キー(j + 2).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 2, gROW + gCOLmax) = 支払キー(j + 3).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 3, gROW + gCOLmax) = 支払キー(j + 4).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 4, gROW + gCOLmax) = 支払キー(j + 5).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 5, gROW + gCOLmax) = 支払キー(j + 6).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 6, gROW + gCOLmax) = 支払キー(j + 7).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 7, gROW + gCOLmax) = 支払キー(j + 8).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 8, gROW + gCOLmax) = 支払キー(j + 9).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 9, gROW + gCOLmax) = 支払キー(j + 10).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 10, gROW + gCOLmax) = 支払キー(j + 11).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 11, gROW + gCOLmax) = 支払キー(j + 12).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 12, gROW + gCOLmax) = 支払キー(j + 13).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 13, gROW + gCOLmax) = 支払キー(j + 14).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 14, gROW + gCOLmax) = 支払キー(j + 15).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 15, gROW + gCOLmax) = 支払キー(j + 16).TrimEnd().Replace(ControlChars.Quote, "")
                繰入金額表WK(j + 16, gROW + gCOLmax) = 支払キー(j + 17).TrimEnd().Replace(ControlChars.Quote, "")

            End While
            tfp.Close()
            End Using

            '1行あり
            If gROW >= 0 Then
                未繰入国WKIN = True
            End If

        Catch ex As Exception
            Throw New SystemException("未繰入国WKIN " & ex.Message, ex)

        Finally

        End Try

    End Function


    ''' <summary>
    ''' Writes each 繰入金額WK column to the 繰入金額 table as one UPDATE keyed on year, prefecture and
    ''' insurer number. Returns False only when 繰入金額WK is Nothing. Otherwise it returns True after
    ''' the loop, or throws with the method name prefixed.
    ''' </summary>
    Public Function 未001国入(ByVal NENDO As String) As Boolean
        未001国入 = False
        Try
            If 繰入金額WK Is Nothing = True Then
                未001国入 = False
                Exit Function
            End If
            Dim SQL As String = ""
            ' Columns are processed only up to the first one whose year cell is Nothing or empty,
            ' so no column after a blank one is written.
            For 行 As Integer = 0 To 繰入金額WK.GetLength(1) - 1
                If 繰入金額WK(0, 行) Is Nothing = True OrElse 繰入金額WK(0, 行) = "" Then
                    Exit For
                End If
                ' NENDO must parse as a date. Its yyyyMMdd form is used only in the CONTL lookups,
                ' while the WHERE clause compares 年度 with NENDO exactly as passed. Example:
                ' "2019/04/01" is looked up as 20190401 but matched in the table as '2019/04/01'.
                Dim 年度 As String = DateTime.Parse(NENDO).ToString("yyyyMMdd")
                Dim 年度元 As String = NENDO
                ' The codes are checked like amounts, so a blank code becomes the text null in
                ' both the lookup condition and the WHERE clause.
                Dim TCD As String = 数値項目(繰入金額WK(1, 行))
                Dim HCD As String = 数値項目(繰入金額WK(2, 行))
                ' Only insurers whose CONTL entry for that year has SEL equal to 1 get an UPDATE;
                ' every other column is passed over without any message.
                Dim 存在 As Double = ワーク参照2("CONTL", "SEL", "NENDO = " + 年度 & " AND TCD = " & TCD & " AND HCD = " & HCD, 0)
                If 存在 = 1 Then

                    SQL = ""
                    SQL = SQL & "UPDATE 繰入金額"
                    SQL = SQL & "   SET "
                    ' Every amount goes through 数値項目 and is written unquoted. A blank cell writes
                    ' NULL, and a non-numeric one throws and ends the loop, so later columns are
                    ' not written.
                    SQL = SQL & " M011 = " & 数値項目(繰入金額WK(3, 行))
                    SQL = SQL & ",M012 = " & 数値項目(繰入金額WK(4, 行))
                    SQL = SQL & ",M013 = " & 数値項目(繰入金額WK(5, 行))
                    SQL = SQL & ",M014 = " & 数値項目(繰入金額WK(6, 行))
                    SQL = SQL & ",M015 = " & 数値項目(繰入金額WK(7, 行))

                    SQL = SQL & ",M021 = " & 数値項目(繰入金額WK(8, 行))
                    SQL = SQL & ",M022 = " & 数値項目(繰入金額WK(9, 行))
                    SQL = SQL & ",M023 = " & 数値項目(繰入金額WK(10, 行))
                    SQL = SQL & ",M024 = " & 数値項目(繰入金額WK(11, 行))


                    SQL = SQL & ",M031 = " & 数値項目(繰入金額WK(12, 行))
                    SQL = SQL & ",M032 = " & 数値項目(繰入金額WK(13, 行))
                    SQL = SQL & ",M033 = " & 数値項目(繰入金額WK(14, 行))
                    SQL = SQL & ",M034 = " & 数値項目(繰入金額WK(15, 行))
                    SQL = SQL & ",M035 = " & 数値項目(繰入金額WK(16, 行))
                    ' 省令8条 is taken from the 算定省令 that CONTL holds for the same year and codes,
                    ' which CNT作 copies from the CTL01 row.
                    SQL = SQL & ",省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & 年度 & " AND TCD=" & TCD & " AND HCD=" & HCD, 0) & "'"

                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & 年度元 & "'"
                    SQL = SQL & " AND 都道府県番号 = " & TCD
                    SQL = SQL & " AND 保険者番号 = " & HCD
                    Dim ret As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next
        Catch ex As Exception
            Throw New Exception("未001国入 " & ex.Message, ex)

        End Try

        未001国入 = True

    End Function
    ''' <summary>
    ''' Follows the same flow as 未001国入, from 様式2MWK into the 様式2M table. Text cells are quoted as
    ''' they stand, and the cells in rows 5 to 7 together become the single date M013.
    ''' </summary>
    Public Function 未02国入(ByVal NENDO As String) As Boolean
        未02国入 = False
        Try
            If 様式2MWK Is Nothing = True Then
                未02国入 = False
                Exit Function
            End If
            Dim SQL As String = ""
            For 行 As Integer = 0 To 様式2MWK.GetLength(1) - 1
                If 様式2MWK(0, 行) Is Nothing = True OrElse 様式2MWK(0, 行) = "" Then
                    Exit For
                End If
                Dim 年度 As String = DateTime.Parse(NENDO).ToString("yyyyMMdd")
                Dim 年度元 As String = NENDO
                Dim TCD As String = 数値項目(様式2MWK(1, 行))
                Dim HCD As String = 数値項目(様式2MWK(2, 行))
                Dim 存在 As Double = ワーク参照2("CONTL", "SEL", "NENDO = " + 年度 & " AND TCD = " & TCD & " AND HCD = " & HCD, 0)
                If 存在 = 1 Then

                    SQL = ""
                    SQL = SQL & "UPDATE 様式2M"
                    SQL = SQL & "   SET "
                    SQL = SQL & " M011 = '" & 様式2MWK(3, 行) & "'"
                    SQL = SQL & ",M012 = '" & 様式2MWK(4, 行) & "'"
                    ' Rows 5, 6 and 7 hold a year, month and day, and a year of 0 or blank writes
                    ' NULL. Otherwise a WORK変数 offset is added to the year: 和暦西暦変換変数 for years of
                    ' 20 and above, 和暦西暦変数年 below 20. The parts are then joined as 8 digits and
                    ' formatted with slashes. Example: with an offset of 1000 and cells 25, 4, 1
                    ' the digits are 10250401 and the stored text is '1025/04/01'.
                    If Val(様式2MWK(5, 行)) = 0 Then
                        SQL = SQL & ",M013 = null"
                    Else
                        If Val(様式2MWK(5, 行)) >= 20 Then
                            SQL = SQL & ",M013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(様式2MWK(5, 行))).ToString("0000") & (Val(様式2MWK(6, 行))).ToString("00") & (Val(様式2MWK(7, 行))).ToString("00")).ToString("0000/00/00") & "'"
                        Else
                            SQL = SQL & ",M013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(様式2MWK(5, 行))).ToString("0000") & (Val(様式2MWK(6, 行))).ToString("00") & (Val(様式2MWK(7, 行))).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                    End If
                    SQL = SQL & ",M017 = '" & 様式2MWK(8, 行) & "'"
                    SQL = SQL & ",M018 = '" & 様式2MWK(9, 行) & "'"
                    SQL = SQL & ",M019 = '" & 様式2MWK(10, 行) & "'"
                    SQL = SQL & ",M020 = '" & 様式2MWK(11, 行) & "'"

                    SQL = SQL & ",M021 = '" & 様式2MWK(12, 行) & "'"

                    ' M031 and M032 are written unquoted after the 数値項目 check; the other text
                    ' columns above are quoted.
                    SQL = SQL & ",M031 = " & 数値項目(様式2MWK(13, 行))
                    SQL = SQL & ",M032 = " & 数値項目(様式2MWK(14, 行))
                    SQL = SQL & ",省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & 年度 & " AND TCD=" & TCD & " AND HCD=" & HCD, 0) & "'"

                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & 年度元 & "'"
                    SQL = SQL & " AND 都道府県番号 = " & TCD
                    SQL = SQL & " AND 保険者番号 = " & HCD
                    Dim ret As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next
        Catch ex As Exception
            Throw New Exception("未02国入 " & ex.Message, ex)

        End Try

        未02国入 = True

    End Function
    ''' <summary>
    ''' Follows the same flow as 未02国入, from 様式7MWK into 様式7M, but converts two date groups instead
    ''' of one.
    ''' </summary>
    Public Function 未07国入(ByVal NENDO As String) As Boolean
        未07国入 = False
        Try
            If 様式7MWK Is Nothing = True Then
                未07国入 = False
                Exit Function
            End If
            Dim SQL As String = ""
            For 行 As Integer = 0 To 様式7MWK.GetLength(1) - 1
                If 様式7MWK(0, 行) Is Nothing = True OrElse 様式7MWK(0, 行) = "" Then
                    Exit For
                End If
                Dim 年度 As String = DateTime.Parse(NENDO).ToString("yyyyMMdd")
                Dim 年度元 As String = NENDO
                Dim TCD As String = 数値項目(様式7MWK(1, 行))
                Dim HCD As String = 数値項目(様式7MWK(2, 行))
                Dim 存在 As Double = ワーク参照2("CONTL", "SEL", "NENDO = " + 年度 & " AND TCD = " & TCD & " AND HCD = " & HCD, 0)
                If 存在 = 1 Then

                    SQL = ""
                    SQL = SQL & "UPDATE 様式7M"
                    SQL = SQL & "   SET "
                    SQL = SQL & " M011 = '" & 様式7MWK(3, 行) & "'"
                    SQL = SQL & ",M012 = '" & 様式7MWK(4, 行) & "'"
                    If Val(様式7MWK(5, 行)) = 0 Then
                        SQL = SQL & ",M013 = null"
                    Else
                        If Val(様式7MWK(5, 行)) >= 20 Then
                            SQL = SQL & ",M013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(様式7MWK(5, 行))).ToString("0000") & (Val(様式7MWK(6, 行))).ToString("00") & (Val(様式7MWK(7, 行))).ToString("00")).ToString("0000/00/00") & "'"
                        Else
                            SQL = SQL & ",M013 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(様式7MWK(5, 行))).ToString("0000") & (Val(様式7MWK(6, 行))).ToString("00") & (Val(様式7MWK(7, 行))).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                    End If
                    SQL = SQL & ",M017 = '" & 様式7MWK(8, 行) & "'"
                    SQL = SQL & ",M018 = '" & 様式7MWK(9, 行) & "'"
                    SQL = SQL & ",M019 = '" & 様式7MWK(10, 行) & "'"
                    SQL = SQL & ",M020 = '" & 様式7MWK(11, 行) & "'"

                    SQL = SQL & ",M021 = '" & 様式7MWK(12, 行) & "'"

                    ' Rows 13 to 15 form the M031 date by the same rule as M013: NULL for a zero
                    ' year, otherwise offset plus year, month and day.
                    If Val(様式7MWK(13, 行)) = 0 Then
                        SQL = SQL & ",M031 = null"
                    Else
                        If Val(様式7MWK(13, 行)) >= 20 Then
                            SQL = SQL & ",M031 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(様式7MWK(13, 行))).ToString("0000") & (Val(様式7MWK(14, 行))).ToString("00") & (Val(様式7MWK(15, 行))).ToString("00")).ToString("0000/00/00") & "'"
                        Else
                            SQL = SQL & ",M031 = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(様式7MWK(13, 行))).ToString("0000") & (Val(様式7MWK(14, 行))).ToString("00") & (Val(様式7MWK(15, 行))).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                    End If

                    ' Rows 16 to 19 go to M034 to M037, and this UPDATE sets neither M032 nor
                    ' M033.
                    SQL = SQL & ",M034 = " & 数値項目(様式7MWK(16, 行))
                    SQL = SQL & ",M035 = " & 数値項目(様式7MWK(17, 行))
                    SQL = SQL & ",M036 = " & 数値項目(様式7MWK(18, 行))
                    SQL = SQL & ",M037 = " & 数値項目(様式7MWK(19, 行))

                    ' Unlike the two methods above, this lookup passes 1 as its last argument.
                    SQL = SQL + ",省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & 年度 & " AND TCD=" & TCD & " AND HCD=" & HCD, 1) & "'"

                    SQL = SQL & " WHERE "
                    SQL = SQL & "年度 = '" & 年度元 & "'"
                    SQL = SQL & " AND 都道府県番号 = " & TCD
                    SQL = SQL & " AND 保険者番号 = " & HCD
                    Dim ret As Integer = DBC.ExecuteSql5(SQL)
                End If
            Next
        Catch ex As Exception
            Throw New Exception("未07国入 " & ex.Message, ex)

        End Try

        未07国入 = True

    End Function

    ''' <summary>
    ''' Checks a cell meant to be written as an unquoted SQL number. Nothing or an empty string
    ''' gives the text "null". Text that Decimal.TryParse accepts with NumberStyles.Number and the
    ''' invariant culture is returned unchanged, so "-12.5" passes exactly as written. Anything else
    ''' throws a FormatException carrying the value.
    ''' </summary>
    Private Function 数値項目(ByVal 値 As String) As String
        If String.IsNullOrEmpty(値) Then Return "null"
        Dim 数値 As Decimal
        If Decimal.TryParse(値, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, 数値) = False Then
            Throw New FormatException(値)
        End If
        Return 値
    End Function


End Class
