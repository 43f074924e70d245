' Loads Shift_JIS comma-delimited files into class-level two-dimensional string arrays, and pushes
' staged rows from such arrays into database tables as UPDATE statements. In each array, dimension
' 0 indexes the field (0 to 300) and dimension 1 indexes the record, so each file line adds one
' column. A second load appends after the columns already held. Each updater walks the columns
' from 0 until it reaches the first blank year cell. For each row it asks ワーク参照2 whether the
' prefecture/insurer pair is selected for the year, and if so updates the row keyed by year,
' prefecture number and insurer number. Values pass through the two shared helpers at the end:
' numbers go in unquoted, text goes in quoted with apostrophes doubled.
Imports System.Data.SqlClient
Imports System.Web.HttpContext

Partial Public Class FPDCLASSck

#Region "産業廃棄物処理施設"
    ''' <summary>
    ''' Appends every line of gFILE to 様式7SWK as a new column, keeping fields 0 to 19. Returns False
    ''' when the file is missing or has no lines, and True otherwise. Any failure is rethrown with
    ''' the method name in front of the message.
    ''' </summary>
    Public Function 産07国WKIN(ByVal gFILE As String) As Boolean
        Dim RETBOOL As Boolean = False
        Dim objCSVFile As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try
            ' A missing file returns False and leaves 様式7SWK untouched.
            If System.IO.File.Exists(gFILE) = False Then
                RETBOOL = False
            Else
                ' Holds the record count minus one, so after the increment in the loop it is the
                ' column offset of the current record from 開始行.
                Dim intRecCnt As Integer = -1   '行数カウンタ＝１レコード目 
                Dim 開始行 As Integer = 0       '配列最終行
                ' Code page 932 is Shift_JIS. The parser splits each line on commas only.
                Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
                objCSVFile = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)
                objCSVFile.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                objCSVFile.SetDelimiters(",")

                ' On first use, a single column is created. On later calls, one column is added at
                ' the end and 開始行 points at it. Example: with columns 0 to 4 held, ReDim to upper
                ' bound 5 gives six columns, 開始行 = 5, and the first new record lands in column 5.
                If 様式7SWK Is Nothing Then
                    ReDim 様式7SWK(300, 0)
                    開始行 = 0
                Else
                    ReDim Preserve 様式7SWK(300, 様式7SWK.GetLength(1))
                    開始行 = 様式7SWK.GetLength(1) - 1
                End If


                While Not (objCSVFile.EndOfData)
                    Dim strReadValue() As String = objCSVFile.ReadFields ' データの読込み
                    Dim fldcnt As Integer = 0
                    Dim strWritValue() As String = Nothing

                    ' The buffer has 501 slots but only 0 to 499 are filled, so fields past the
                    ' 500th are dropped. Short lines are padded with "" so the fixed indexes below
                    ' never fall outside the array.
                    ReDim strWritValue(500)
                    For fldcnt = 0 To 499
                        If fldcnt <= strReadValue.Length - 1 Then
                            ' Commas, apostrophes and semicolons are stripped from every field
                            ' before storage. A quoted "1,000" therefore becomes "1000".
                            strWritValue(fldcnt) = strReadValue(fldcnt).Replace(",", "").Replace("'", "").Replace(";", "") 'データ格納
                        Else
                            strWritValue(fldcnt) = ""   'ニューレコードの項目クリア
                        End If
                    Next


                    ' The first record reuses the column made before the loop. Each later record
                    ' first extends the array by one column, so the second record goes to 開始行 + 1.
                    intRecCnt = intRecCnt + 1
                    '既存の配列に一行追加
                    If intRecCnt > 0 Then
                        ' ReDim Preserve can resize only the last dimension, which is why records
                        ' run along dimension 1 rather than dimension 0.
                        ReDim Preserve 様式7SWK(300, 様式7SWK.GetLength(1))
                    End If
                    'ニューレコードの項目クリア
                    For ロー As Integer = 0 To 様式7SWK.GetLength(0) - 1
                        様式7SWK(ロー, intRecCnt + 開始行) = ""
                    Next
                    '1行取り込み(ファイル改行単位）
                    様式7SWK(0, intRecCnt + 開始行) = strWritValue(0).TrimEnd().Replace(ControlChars.Quote, "")                   '1:年度
                    様式7SWK(1, intRecCnt + 開始行) = strWritValue(1).TrimEnd().Replace(ControlChars.Quote, "")                   '2:都道府県
                    様式7SWK(2, intRecCnt + 開始行) = strWritValue(2).TrimEnd().Replace(ControlChars.Quote, "")                   '3:保険者／広域連合
                    様式7SWK(3, intRecCnt + 開始行) = strWritValue(3).TrimEnd().Replace(ControlChars.Quote, "")                   '4:市長村名
                    様式7SWK(4, intRecCnt + 開始行) = strWritValue(4).TrimEnd().Replace(ControlChars.Quote, "")                   '5:作成年月日(和暦)
                    様式7SWK(5, intRecCnt + 開始行) = strWritValue(5).TrimEnd().Replace(ControlChars.Quote, "")                   '6:作成年
                    様式7SWK(6, intRecCnt + 開始行) = strWritValue(6).TrimEnd().Replace(ControlChars.Quote, "")                   '7:作成月
                    様式7SWK(7, intRecCnt + 開始行) = strWritValue(7).TrimEnd().Replace(ControlChars.Quote, "")                   '8:作成日
                    様式7SWK(8, intRecCnt + 開始行) = strWritValue(8).TrimEnd().Replace(ControlChars.Quote, "")                   '9:郵便番号
                    様式7SWK(9, intRecCnt + 開始行) = strWritValue(9).TrimEnd().Replace(ControlChars.Quote, "")                   '10:住所
                    様式7SWK(10, intRecCnt + 開始行) = strWritValue(10).TrimEnd().Replace(ControlChars.Quote, "")                 '11:首長氏名
                    様式7SWK(11, intRecCnt + 開始行) = strWritValue(11).TrimEnd().Replace(ControlChars.Quote, "")                 '12:首長役職
                    様式7SWK(12, intRecCnt + 開始行) = strWritValue(12).TrimEnd().Replace(ControlChars.Quote, "")                 '13:施設事業所の名称
                    様式7SWK(13, intRecCnt + 開始行) = strWritValue(13).TrimEnd().Replace(ControlChars.Quote, "")                 '14:代表者の職名
                    様式7SWK(14, intRecCnt + 開始行) = strWritValue(14).TrimEnd().Replace(ControlChars.Quote, "")                 '15:代表職名
                    様式7SWK(15, intRecCnt + 開始行) = strWritValue(15).TrimEnd().Replace(ControlChars.Quote, "")                 '16:代表者氏名
                    様式7SWK(16, intRecCnt + 開始行) = strWritValue(16).TrimEnd().Replace(ControlChars.Quote, "")                 '17:認可保険料
                    様式7SWK(17, intRecCnt + 開始行) = strWritValue(17).TrimEnd().Replace(ControlChars.Quote, "")                 '18:認可被保険者保険料
                    様式7SWK(18, intRecCnt + 開始行) = strWritValue(18).TrimEnd().Replace(ControlChars.Quote, "")                 '19:認可保険料率
                    様式7SWK(19, intRecCnt + 開始行) = strWritValue(19).TrimEnd().Replace(ControlChars.Quote, "")

                End While

                ' When the file had no lines, this drops the column added before the loop and
                ' restores the earlier column count. On first use 開始行 is 0, so this leaves zero
                ' columns rather than Nothing.
                If intRecCnt < 0 Then ReDim Preserve 様式7SWK(300, 開始行 - 1)
                ' This closes the parser on the normal path; the Finally block covers the
                ' exception path.
                objCSVFile.Close()

                If intRecCnt < 0 Then
                    RETBOOL = False
                Else
                    RETBOOL = True
                End If

            End If
        Catch ex As Exception
            ' The original exception is kept as the inner exception.
            Throw New Exception("産07国WKIN " & ex.Message, ex)
        Finally
            If objCSVFile IsNot Nothing Then objCSVFile.Close()
        End Try
        Return RETBOOL
    End Function

#End Region
#Region "産業廃棄物繰入金額表"
    ''' <summary>
    ''' Same pattern as 産07国WKIN, writing to 繰入金額表SW. Source field 3 is skipped, so array rows 3 to
    ''' 25 take fields 4 to 26 (row 3 ← field 4, row 25 ← field 26). Rows 26 to 300 stay "".
    ''' </summary>
    Public Function 産繰入国WKIN(ByVal gFILE As String) As Boolean
        Dim RETBOOL As Boolean = False
        Dim objCSVFile As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing

        Try
            If System.IO.File.Exists(gFILE) = False Then
                RETBOOL = False
            Else
                Dim intRecCnt As Integer = -1   '行数カウンタ＝１レコード目 
                Dim 開始行 As Integer = 0       '配列最終行
                Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
                objCSVFile = New Microsoft.VisualBasic.FileIO.TextFieldParser(gFILE, enc)
                objCSVFile.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                objCSVFile.SetDelimiters(",")

                ' As in the other loader, each call after the first appends: 開始行 becomes the index
                ' of the newly added column.
                If 繰入金額表SW Is Nothing Then
                    ReDim 繰入金額表SW(300, 0)
                    開始行 = 0
                Else
                    ReDim Preserve 繰入金額表SW(300, 繰入金額表SW.GetLength(1))
                    開始行 = 繰入金額表SW.GetLength(1) - 1
                End If


                While Not (objCSVFile.EndOfData)
                    Dim strReadValue() As String = objCSVFile.ReadFields ' データの読込み
                    Dim fldcnt As Integer = 0
                    Dim strWritValue() As String = Nothing

                    ReDim strWritValue(500)
                    For fldcnt = 0 To 499
                        If fldcnt <= strReadValue.Length - 1 Then
                            strWritValue(fldcnt) = strReadValue(fldcnt).Replace(",", "").Replace("'", "").Replace(";", "") 'データ格納
                        Else
                            strWritValue(fldcnt) = ""   'ニューレコードの項目クリア
                        End If
                    Next


                    intRecCnt = intRecCnt + 1
                    '既存の配列に一行追加
                    If intRecCnt > 0 Then
                        ReDim Preserve 繰入金額表SW(300, 繰入金額表SW.GetLength(1))
                    End If
                    'ニューレコードの項目クリア
                    For ロー As Integer = 0 To 繰入金額表SW.GetLength(0) - 1
                        繰入金額表SW(ロー, intRecCnt + 開始行) = ""
                    Next
                    '1行取り込み(ファイル改行単位）
                    繰入金額表SW(0, intRecCnt + 開始行) = strWritValue(0).TrimEnd().Replace(ControlChars.Quote, "")                   '1:年度
                    繰入金額表SW(1, intRecCnt + 開始行) = strWritValue(1).TrimEnd().Replace(ControlChars.Quote, "")                   '2:都道府県
                    繰入金額表SW(2, intRecCnt + 開始行) = strWritValue(2).TrimEnd().Replace(ControlChars.Quote, "")                   '3:保険者／広域連合
                    繰入金額表SW(3, intRecCnt + 開始行) = strWritValue(4).TrimEnd().Replace(ControlChars.Quote, "")                   '4:一般会計繰入金額　収入　後期高齢者負担金等
                    繰入金額表SW(4, intRecCnt + 開始行) = strWritValue(5).TrimEnd().Replace(ControlChars.Quote, "")                   '5:一般会計繰入金額　収入　自動車事故対策費会計
                    繰入金額表SW(5, intRecCnt + 開始行) = strWritValue(6).TrimEnd().Replace(ControlChars.Quote, "")                   '6:一般会計繰入金額　収入　施設整備事業分
                    繰入金額表SW(6, intRecCnt + 開始行) = strWritValue(7).TrimEnd().Replace(ControlChars.Quote, "")                   '7:一般会計繰入金額　収入　一般会計繰入金
                    繰入金額表SW(7, intRecCnt + 開始行) = strWritValue(8).TrimEnd().Replace(ControlChars.Quote, "")                   '8:一般会計繰入金額　収入　小計
                    繰入金額表SW(8, intRecCnt + 開始行) = strWritValue(9).TrimEnd().Replace(ControlChars.Quote, "")                   '9:一般会計繰入金額　支出　国への返還金
                    繰入金額表SW(9, intRecCnt + 開始行) = strWritValue(10).TrimEnd().Replace(ControlChars.Quote, "")                  '10:一般会計繰入金額　支出　都道府県への返還金
                    繰入金額表SW(10, intRecCnt + 開始行) = strWritValue(11).TrimEnd().Replace(ControlChars.Quote, "")                 '11:一般会計繰入金額　支出　その他返還金
                    繰入金額表SW(11, intRecCnt + 開始行) = strWritValue(12).TrimEnd().Replace(ControlChars.Quote, "")                 '12:一般会計繰入金額　支出　小計
                    繰入金額表SW(12, intRecCnt + 開始行) = strWritValue(13).TrimEnd().Replace(ControlChars.Quote, "")                 '13:一般会計繰入金額(収支)　差額
                    繰入金額表SW(13, intRecCnt + 開始行) = strWritValue(14).TrimEnd().Replace(ControlChars.Quote, "")                 '14:その他会計繰入金額　収入　後期高齢者負担金等
                    繰入金額表SW(14, intRecCnt + 開始行) = strWritValue(15).TrimEnd().Replace(ControlChars.Quote, "")                 '15:その他会計繰入金額　収入　自動車事故対策費会計
                    繰入金額表SW(15, intRecCnt + 開始行) = strWritValue(16).TrimEnd().Replace(ControlChars.Quote, "")                 '16:その他会計繰入金額　収入　施設整備事業分
                    繰入金額表SW(16, intRecCnt + 開始行) = strWritValue(17).TrimEnd().Replace(ControlChars.Quote, "")                 '17:その他会計繰入金額　収入　その他繰入金
                    繰入金額表SW(17, intRecCnt + 開始行) = strWritValue(18).TrimEnd().Replace(ControlChars.Quote, "")                 '18:その他会計繰入金額　収入　小計
                    繰入金額表SW(18, intRecCnt + 開始行) = strWritValue(19).TrimEnd().Replace(ControlChars.Quote, "")                 '19:その他会計繰入金額　支出　国への返還金
                    繰入金額表SW(19, intRecCnt + 開始行) = strWritValue(20).TrimEnd().Replace(ControlChars.Quote, "")                 '20:その他会計繰入金額　支出　都道府県への返還金
                    繰入金額表SW(20, intRecCnt + 開始行) = strWritValue(21).TrimEnd().Replace(ControlChars.Quote, "")                 '21:その他会計繰入金額　支出　その他返還金
                    繰入金額表SW(21, intRecCnt + 開始行) = strWritValue(22).TrimEnd().Replace(ControlChars.Quote, "")                 '22:その他会計繰入金額　支出　小計
                    繰入金額表SW(22, intRecCnt + 開始行) = strWritValue(23).TrimEnd().Replace(ControlChars.Quote, "")                 '23:その他会計繰入金額(収支)　差額
                    繰入金額表SW(23, intRecCnt + 開始行) = strWritValue(24).TrimEnd().Replace(ControlChars.Quote, "")                 '24:その他(自己負担金(保険者負担金))
                    繰入金額表SW(24, intRecCnt + 開始行) = strWritValue(25).TrimEnd().Replace(ControlChars.Quote, "")                 '25:その他(その他返還金)
                    繰入金額表SW(25, intRecCnt + 開始行) = strWritValue(26).TrimEnd().Replace(ControlChars.Quote, "")

                End While

                ' This undoes the pre-loop column when no line was read.
                If intRecCnt < 0 Then ReDim Preserve 繰入金額表SW(300, 開始行 - 1)
                objCSVFile.Close()

                If intRecCnt < 0 Then
                    RETBOOL = False
                Else
                    RETBOOL = True
                End If

            End If
        Catch ex As Exception
            Throw New Exception("産繰入国WKIN " & ex.Message, ex)
        Finally
            If objCSVFile IsNot Nothing Then objCSVFile.Close()
        End Try
        Return RETBOOL
    End Function
#End Region

#Region "[産業廃棄物処理施設]繰入金額=>繰入金額S"
    ' [繰入金額]繰入金額をもとに[繰入金額S]へ書き込む
    Public Function 産001国入(ByVal NENDO As String) As Boolean

        ' RTN is False only when 繰入金額SWK is Nothing. Once the loop finishes it is True, even if no
        ' row matched or was updated.
        Dim RTN As Boolean = False

        Try
            'CSVデータが無い場合Exit
            If 繰入金額SWK Is Nothing Then
                RTN = False
                ' The jump skips RTN = True, so the caller sees False.
                GoTo EXITTORIKOMI
            End If


            Dim sqlstr As String = ""
            Dim SYORI As Integer = 0
            ' The loop stops at the first column whose row 0 is Nothing or "", so any columns
            ' after a blank year are never sent.
            For I = 0 To 繰入金額SWK.GetLength(1) - 1
                If 繰入金額SWK(0, I) Is Nothing _
                    OrElse 繰入金額SWK(0, I) = "" Then
                    Exit For
                End If
                ' NENDO must be accepted by DateTime.Parse, or the loop aborts with the wrapped
                ' exception. The CONTL filter uses it as eight digits in yyyyMMdd form, while the
                ' UPDATE's WHERE clause uses NENDO exactly as passed.
                Dim 変換後年度 As String = DateTime.Parse(NENDO).ToString("yyyyMMdd")
                Dim p_gNendo As String = NENDO
                ' 数値項目 turns a blank code into the text null inside the filter. A non-numeric code
                ' throws, which ends the loop; updates already executed for earlier columns stay
                ' in place.
                Dim p_gTcd As String = 数値項目(繰入金額SWK(1, I))
                Dim p_gHcd As String = 数値項目(繰入金額SWK(2, I))
                ' A row is updated only when ワーク参照2 returns 1 for this year/prefecture/insurer
                ' filter; any other result skips the column silently.
                If ワーク参照2("CONTL", "SEL", "NENDO = " & 変換後年度 & _
                                                    " AND TCD = " & p_gTcd & _
                                                    " AND HCD = " & p_gHcd, 0) = 1 Then
                    sqlstr = ""
                    sqlstr = sqlstr & "UPDATE 繰入金額S"
                    sqlstr = sqlstr & "   SET "
                    ' Every SET value is an unquoted number or null. Rows 5, 8, 13 and 16 of
                    ' 繰入金額SWK are not written anywhere.
                    sqlstr = sqlstr & " S011" & " = " & 数値項目(繰入金額SWK(3, I)) '2
                    sqlstr = sqlstr & ",S012" & " = " & 数値項目(繰入金額SWK(4, I)) '4
                    sqlstr = sqlstr & ",S014" & " = " & 数値項目(繰入金額SWK(6, I)) '7
                    sqlstr = sqlstr & ",S015" & " = " & 数値項目(繰入金額SWK(7, I)) '8
                    sqlstr = sqlstr & ",S017" & " = " & 数値項目(繰入金額SWK(9, I)) '10
                    sqlstr = sqlstr & ",S018" & " = " & 数値項目(繰入金額SWK(10, I)) '11
                    sqlstr = sqlstr & ",S021" & " = " & 数値項目(繰入金額SWK(11, I)) '12
                    sqlstr = sqlstr & ",S022" & " = " & 数値項目(繰入金額SWK(12, I)) '13
                    sqlstr = sqlstr & ",S024" & " = " & 数値項目(繰入金額SWK(14, I)) '15
                    sqlstr = sqlstr & ",S025" & " = " & 数値項目(繰入金額SWK(15, I)) '16
                    sqlstr = sqlstr & ",S027" & " = " & 数値項目(繰入金額SWK(17, I)) '18
                    sqlstr = sqlstr & ",S028" & " = " & 数値項目(繰入金額SWK(18, I)) '19
                    sqlstr = sqlstr & ",S031" & " = " & 数値項目(繰入金額SWK(19, I)) '20
                    sqlstr = sqlstr & ",S032" & " = " & 数値項目(繰入金額SWK(20, I)) '21
                    sqlstr = sqlstr & ",S033" & " = " & 数値項目(繰入金額SWK(21, I)) '22
                    sqlstr = sqlstr & ",S034" & " = " & 数値項目(繰入金額SWK(22, I)) '23
                    sqlstr = sqlstr & ",S035" & " = " & 数値項目(繰入金額SWK(23, I)) '25
                    sqlstr = sqlstr & ",S036" & " = " & 数値項目(繰入金額SWK(24, I)) '26
                    sqlstr = sqlstr & ",S037" & " = " & 数値項目(繰入金額SWK(25, I)) '29
                    sqlstr = sqlstr & ",S038" & " = " & 数値項目(繰入金額SWK(26, I)) '30
                    sqlstr = sqlstr & ",S039" & " = " & 数値項目(繰入金額SWK(27, I)) '31
                    sqlstr = sqlstr & ",S041" & " = " & 数値項目(繰入金額SWK(28, I)) '32
                    sqlstr = sqlstr & ",S051" & " = " & 数値項目(繰入金額SWK(29, I)) '33

                    ' 省令8条 is filled with the text ワーク参照2 returns for the 算定省令 lookup on the same
                    ' filter, quoted and with apostrophes doubled.
                    sqlstr = sqlstr & ",省令8条" & " = '" & 文字項目(ワーク参照2("CONTL", "算定省令", "NENDO=" & 変換後年度 & _
                                                        " AND TCD=" & p_gTcd & _
                                                        " AND HCD=" & p_gHcd, 0)) & "'"

                    ' The target row is matched on year, prefecture number and insurer number. If
                    ' no row matches, the UPDATE changes nothing, and the code raises no error for
                    ' that.
                    sqlstr = sqlstr & " WHERE "
                    sqlstr = sqlstr & "年度 = '" & p_gNendo & "'"
                    sqlstr = sqlstr & " AND 都道府県番号 = " & p_gTcd
                    sqlstr = sqlstr & " AND 保険者番号 = " & p_gHcd
                    ' SQL実行
                    SYORI = DBC.ExecuteSql5(sqlstr)
                End If
            Next
        Catch ex As Exception
            ' Wrapping keeps the inner exception, and the loop does not resume after it.
            Throw New Exception("産001国入 " & ex.Message, ex)
        End Try

        RTN = True
EXITTORIKOMI:
        Return RTN
    End Function
#End Region
#Region "[産業廃棄物処理施設]様式2=>様式2S"
    ' [様式2]様式2をもとに[様式2S]へ書き込む
    Public Function 産02国入(ByVal NENDO As String) As Boolean

        ' Same flow as 産001国入, reading 様式2SWK and updating 様式2S. It mixes quoted text columns with
        ' one date column and two numeric columns.
        Dim RTN As Boolean = False

        Try
            'CSVデータが無い場合Exit
            If 様式2SWK Is Nothing Then
                RTN = False
                GoTo EXITTORIKOMI
            End If

            Dim sqlstr As String = ""
            Dim SYORI As Integer = 0
            For I = 0 To 様式2SWK.GetLength(1) - 1
                If 様式2SWK(0, I) Is Nothing _
                    OrElse 様式2SWK(0, I) = "" Then
                    Exit For
                End If
                Dim 変換後年度 As String = DateTime.Parse(NENDO).ToString("yyyyMMdd")
                Dim p_gNendo As String = NENDO
                Dim p_gTcd As String = 数値項目(様式2SWK(1, I))
                Dim p_gHcd As String = 数値項目(様式2SWK(2, I))
                If ワーク参照2("CONTL", "SEL", "NENDO = " & 変換後年度 & _
                                                    " AND TCD = " & p_gTcd & _
                                                    " AND HCD = " & p_gHcd, 0) = 1 Then
                    sqlstr = ""
                    sqlstr = sqlstr & "UPDATE 様式2S"
                    sqlstr = sqlstr & "   SET "
                    sqlstr = sqlstr & " S011" & " = '" & 文字項目(様式2SWK(3, I)) & "'"
                    sqlstr = sqlstr & ",S012" & " = '" & 文字項目(様式2SWK(4, I)) & "'"
                    ' S013 is a date built from rows 5, 6 and 7 (year, month, day). A year that
                    ' Val reads as 0, including blank or non-numeric text, stores null.
                    If Val(様式2SWK(5, I)) = 0 Then
                        sqlstr = sqlstr & ",S013" & " = null"
                    Else
                        If Val(様式2SWK(5, I)) >= 20 Then
                            ' The year sum is padded to four digits and joined with the two-digit
                            ' month and day, then reformatted. Example: sum 1234, month 5, day 6 →
                            ' "12340506" → 12340506 → "1234/05/06". Month and day are not
                            ' range-checked.
                            sqlstr = sqlstr & ",S013" & " = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(様式2SWK(5, I))).ToString("0000") & Val(様式2SWK(6, I)).ToString("00") & Val(様式2SWK(7, I)).ToString("00")).ToString("0000/00/00") & "'"
                        Else
                            sqlstr = sqlstr & ",S013" & " = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(様式2SWK(5, I))).ToString("0000") & Val(様式2SWK(6, I)).ToString("00") & Val(様式2SWK(7, I)).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                    End If
                    ' Rows 8 to 12 are free text, so they pass through 文字項目 and are wrapped in
                    ' quotes.
                    sqlstr = sqlstr & ",S017" & " = '" & 文字項目(様式2SWK(8, I)) & "'"
                    sqlstr = sqlstr & ",S018" & " = '" & 文字項目(様式2SWK(9, I)) & "'"
                    sqlstr = sqlstr & ",S019" & " = '" & 文字項目(様式2SWK(10, I)) & "'"
                    sqlstr = sqlstr & ",S020" & " = '" & 文字項目(様式2SWK(11, I)) & "'"
                    sqlstr = sqlstr & ",S021" & " = '" & 文字項目(様式2SWK(12, I)) & "'"
                    ' Rows 13 and 14 go in as numbers; a blank becomes null and non-numeric text
                    ' throws.
                    sqlstr = sqlstr & ",S031" & " = " & 数値項目(様式2SWK(13, I))
                    sqlstr = sqlstr & ",S032" & " = " & 数値項目(様式2SWK(14, I))

                    sqlstr = sqlstr & ",省令8条" & " = '" & 文字項目(ワーク参照2("CONTL", "算定省令", "NENDO=" & 変換後年度 & _
                                                        " AND TCD=" & p_gTcd & _
                                                        " AND HCD=" & p_gHcd, 0)) & "'"


                    sqlstr = sqlstr & " WHERE "
                    sqlstr = sqlstr & "年度 = '" & p_gNendo & "'"
                    sqlstr = sqlstr & " AND 都道府県番号 = " & p_gTcd
                    sqlstr = sqlstr & " AND 保険者番号 = " & p_gHcd

                    ' SQL実行
                    SYORI = DBC.ExecuteSql5(sqlstr)
                End If
            Next
        Catch ex As Exception
            Throw New Exception("産02国入 " & ex.Message, ex)
        End Try

        RTN = True
EXITTORIKOMI:
        Return RTN
    End Function
#End Region

    ''' <summary>
    ''' Pushes 様式7SWK, as filled by 産07国WKIN, into 様式7S. It has two date columns built the same way
    ''' as S013 in 産02国入. Returns False only when 様式7SWK is Nothing.
    ''' </summary>
    Public Function 産07国入(ByVal NENDO As String) As Boolean

        Dim RTN As Boolean = False

        Try
            'CSVデータが無い場合Exit
            If 様式7SWK Is Nothing Then
                RTN = False
                GoTo EXITTORIKOMI
            End If


            Dim sqlstr As String = ""
            Dim SYORI As Integer = 0
            ' After a load of an empty file, the array has zero columns rather than Nothing, so
            ' this loop simply does not run and the method returns True.
            For I = 0 To 様式7SWK.GetLength(1) - 1
                If 様式7SWK(0, I) Is Nothing _
                    OrElse 様式7SWK(0, I) = "" Then
                    Exit For
                End If
                Dim 変換後年度 As String = DateTime.Parse(NENDO).ToString("yyyyMMdd")
                Dim p_gNendo As String = NENDO
                Dim p_gTcd As String = 数値項目(様式7SWK(1, I))
                Dim p_gHcd As String = 数値項目(様式7SWK(2, I))
                If ワーク参照2("CONTL", "SEL", "NENDO = " & 変換後年度 & _
                                                    " AND TCD = " & p_gTcd & _
                                                    " AND HCD = " & p_gHcd, 0) = 1 Then
                    sqlstr = ""
                    sqlstr = sqlstr & "UPDATE 様式7S"
                    sqlstr = sqlstr & "   SET "
                    sqlstr = sqlstr & " S011" & " = '" & 文字項目(様式7SWK(3, I)) & "'"
                    sqlstr = sqlstr & ",S012" & " = '" & 文字項目(様式7SWK(4, I)) & "'"
                    ' S013 comes from rows 5 to 7, the year, month and day split out of the file.
                    If Val(様式7SWK(5, I)) = 0 Then
                        sqlstr = sqlstr & ",S013" & " = null"
                    Else
                        If Val(様式7SWK(5, I)) >= 20 Then
                            sqlstr = sqlstr & ",S013" & " = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(様式7SWK(5, I))).ToString("0000") & Val(様式7SWK(6, I)).ToString("00") & Val(様式7SWK(7, I)).ToString("00")).ToString("0000/00/00") & "'"
                        Else
                            sqlstr = sqlstr & ",S013" & " = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(様式7SWK(5, I))).ToString("0000") & Val(様式7SWK(6, I)).ToString("00") & Val(様式7SWK(7, I)).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                    End If
                    sqlstr = sqlstr & ",S017" & " = '" & 文字項目(様式7SWK(8, I)) & "'"
                    sqlstr = sqlstr & ",S018" & " = '" & 文字項目(様式7SWK(9, I)) & "'"
                    sqlstr = sqlstr & ",S019" & " = '" & 文字項目(様式7SWK(10, I)) & "'"
                    sqlstr = sqlstr & ",S020" & " = '" & 文字項目(様式7SWK(11, I)) & "'"
                    sqlstr = sqlstr & ",S021" & " = '" & 文字項目(様式7SWK(12, I)) & "'"
                    ' S031 repeats the S013 date rule using rows 13, 14 and 15. A year that Val
                    ' reads as 0 gives null, and 20 and above selects the 和暦西暦変換変数 offset.
                    If Val(様式7SWK(13, I)) = 0 Then
                        sqlstr = sqlstr & ",S031" & " = null"
                    Else
                        If Val(様式7SWK(13, I)) >= 20 Then
                            sqlstr = sqlstr & ",S031" & " = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変換変数", "")) + Val(様式7SWK(13, I))).ToString("0000") & Val(様式7SWK(14, I)).ToString("00") & Val(様式7SWK(15, I)).ToString("00")).ToString("0000/00/00") & "'"
                        Else
                            sqlstr = sqlstr & ",S031" & " = '" & Val((Convert.ToDouble(Refer2("WORK変数", "和暦西暦変数年", "")) + Val(様式7SWK(13, I))).ToString("0000") & Val(様式7SWK(14, I)).ToString("00") & Val(様式7SWK(15, I)).ToString("00")).ToString("0000/00/00") & "'"
                        End If
                    End If
                    ' Rows 16 to 19 must be numeric or blank; a blank stores null.
                    sqlstr = sqlstr & ",S034" & " = " & 数値項目(様式7SWK(16, I))
                    sqlstr = sqlstr & ",S035" & " = " & 数値項目(様式7SWK(17, I))
                    sqlstr = sqlstr & ",S036" & " = " & 数値項目(様式7SWK(18, I))
                    sqlstr = sqlstr & ",S037" & " = " & 数値項目(様式7SWK(19, I))

                    ' This lookup passes 1 as the last argument to ワーク参照2, where the other two
                    ' updaters pass 0.
                    sqlstr = sqlstr & ",省令8条" & " = '" & 文字項目(ワーク参照2("CONTL", "算定省令", "NENDO=" & 変換後年度 & _
                                                        " AND TCD=" & p_gTcd & _
                                                        " AND HCD=" & p_gHcd, 1)) & "'"

                    sqlstr = sqlstr & " WHERE "
                    sqlstr = sqlstr & "年度 = '" & p_gNendo & "'"
                    sqlstr = sqlstr & " AND 都道府県番号 = " & p_gTcd
                    sqlstr = sqlstr & " AND 保険者番号 = " & p_gHcd

                    ' SQL実行
                    SYORI = DBC.ExecuteSql5(sqlstr)
                End If
            Next
        Catch ex As Exception
            Throw New Exception("産07国入 " & ex.Message, ex)
        End Try

        RTN = True
EXITTORIKOMI:
        Return RTN
    End Function

    ''' <summary>
    ''' Returns the value trimmed but otherwise unchanged, so text such as "-5" or "1E3" reaches the
    ''' SQL as written. Nothing and "" become null.
    ''' </summary>
    Private Shared Function 数値項目(ByVal 値 As String) As String
        ' A blank or Nothing value yields the unquoted SQL keyword null, so the caller's column is
        ' set to NULL.
        If String.IsNullOrEmpty(値) Then Return "null"
        Dim 数値 As Decimal
        ' Parsing uses NumberStyles.Float with the invariant culture. "12.5", "-5" and " 12 "
        ' pass, while "1,000" or "abc" throws FormatException. The parsed value is used only for
        ' the check.
        If 値 Is Nothing OrElse Not Decimal.TryParse(値, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, 数値) Then
            Throw New FormatException("数値項目が不正です: " & 値)
        End If
        ' Only surrounding spaces are removed, so " 12 " goes out as 12.
        Return 値.Trim()
    End Function

    ''' <summary>
    ''' Prepares a value for placement between single quotes: Nothing becomes "", and anything else
    ''' goes through ToString.
    ''' </summary>
    Private Shared Function 文字項目(ByVal 値 As Object) As String
        If 値 Is Nothing Then Return ""
        ' Each apostrophe is doubled, so a'b becomes a''b and stays inside the quoted SQL literal.
        Return 値.ToString().Replace("'", "''")
    End Function

End Class
