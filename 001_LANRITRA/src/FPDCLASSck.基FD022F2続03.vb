Option Explicit On

Imports System.Data.OleDb

Partial Public Class FPDCLASSck
    ''' <summary>
    ''' Appends one CSV line for each row of 様式22HF2N that matches one year, prefecture and insurer.
    ''' Each line holds a quoted key and the H056I to H060I values. Returns True when no exception
    ''' escapes, and adds this call's line count to CHKCNT unless the file ends up deleted.
    ''' </summary>
    Public Function 基FD022F2続03(ByVal pPATH As String, _
                           ByVal pﾈﾝﾄﾞ As String, _
                           ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, _
                           ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        ' The reader stays Nothing if ExecuteSql2 throws, which is why Finally checks it before
        ' disposing.
        Dim objADOR As System.Data.Odbc.OdbcDataReader = Nothing
        Dim workStr As String = ""
        Dim csvstr As String = ""
        Dim FLg As Boolean = False
        'SQL文の設定
        workStr = "select "
        workStr = workStr & " tb1.年度 As tb1_年度"
        workStr = workStr & ",tb1.都道府県番号 As tb1_都道府県番号"
        workStr = workStr & ",tb1.保険者番号 As tb1_保険者番号"
        workStr = workStr & ",tb1.H056I As tb1_H056I"
        workStr = workStr & ",tb1.H057I As tb1_H057I"
        workStr = workStr & ",tb1.H058I As tb1_H058I"
        workStr = workStr & ",tb1.H059I As tb1_H059I"
        workStr = workStr & ",tb1.H060I As tb1_H060I"
        workStr = workStr & " from 様式22HF2N As tb1 "
        ' The year goes in single quotes as passed, while the prefecture and insurer numbers are
        ' inserted unquoted, so they must already be numeric text for the query to parse.
        workStr = workStr & "  where tb1.年度='" & pﾈﾝﾄﾞ & "' " & "  " & " and " & "  " & "tb1.都道府県番号=" & pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "  " & " and " & "  " & "tb1.保険者番号=" & pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        workStr = workStr & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD022F2続03 = False
        ' Append mode keeps lines that earlier calls wrote to the same pPATH, and creates the file
        ' if it does not exist yet.
        Dim sw As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        ' FLg stays True until the normal close at the end of Try, so Finally closes the writer
        ' only when an exception skipped that close.
        FLg = True
        Try
            ' OUTCNT is reset for each call, so the delete test and the CHKCNT total in Finally
            ' see only this call's lines.
            OUTCNT = 0
            'SQL実行
            objADOR = DBC.ExecuteSql2(workStr)
            If objADOR.HasRows = True Then
                Do Until objADOR.Read <> True
                    ' The year column converts to DateTime here, so a value that does not parse as
                    ' a date throws and stops the whole export.
                    Dim wDate As DateTime = objADOR("tb1_年度")
                    Dim ws As String = objADOR("tb1_年度")
                    Dim wC As String = objADOR("tb1_都道府県番号")
                    ' The insurer master's OLDHCD is preferred. A result of "0" counts as no old
                    ' code, and then the row's own insurer number is used.
                    Dim workHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & objADOR("tb1_保険者番号"))
                    If workHCD = "0" Then workHCD = ""
                    ' Val followed by three-digit padding turns 7 into "007" and a non-numeric
                    ' code into "000".
                    Dim wwHCD As String = Val(CStr(If(workHCD <> "", workHCD, objADOR("tb1_保険者番号")))).ToString("000")
                    '内容設定
                    csvstr = ""
                    ' The key is "2F606", the two-digit year, the two-digit prefecture and the
                    ' three-digit insurer code, wrapped in quotes. Year 2021, prefecture 13 and
                    ' insurer 7 give "2F6062113007".
                    csvstr = csvstr & """2F606" & wDate.ToString("yyyy").Substring(2, 2) & _
                                      Val(objADOR("tb1_都道府県番号")).ToString("00") & _
                                      wwHCD & """"
                    ' A constant 0 column sits between the key and the five values.
                    csvstr = csvstr & "," & 0
                    ' These five values are written exactly as the reader returns them, with no
                    ' Val conversion or quoting.
                    csvstr = csvstr & "," & objADOR("tb1_H056I")
                    csvstr = csvstr & "," & objADOR("tb1_H057I")
                    csvstr = csvstr & "," & objADOR("tb1_H058I")
                    csvstr = csvstr & "," & objADOR("tb1_H059I")
                    csvstr = csvstr & "," & objADOR("tb1_H060I")
                    sw.WriteLine(CNM_CUT(csvstr))
                    OUTCNT = OUTCNT + 1
                Loop
            End If
            sw.Close()
            FLg = False
        Catch ex As Exception
            Throw New Exception("基FD022F2続03 " & ex.Message, ex)
        Finally
            If FLg = True Then
                sw.Close()
            End If
            ' The file is removed only when this call wrote nothing and the file is still empty.
            ' If no rows match and the file did not exist before, the writer created it empty and
            ' it is deleted here. A file that already held earlier lines is kept.
            If OUTCNT = 0 And IO.File.Exists(pPATH) = True AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                ' When the file already held earlier lines but no rows matched, this adds 0.
                CHKCNT = CHKCNT + OUTCNT
            End If
            If objADOR IsNot Nothing Then
                objADOR.Dispose()
            End If
        End Try
        基FD022F2続03 = True
    End Function

    ''' <summary>
    ''' For each qualifying row of 入力WK, sets H001 of the matching 様式22HF2N record from field 1
    ''' through 数値項目値. Returns False without changes when 入力WK is Nothing, and True after the loop.
    ''' </summary>
    Public Function 基FD022F2続入1() As Boolean
        Dim workStr As String = ""
        基FD022F2続入1 = False
        Try
            If 入力WK Is Nothing Then
                Exit Function
            End If

            'データ設定
            workStr = ""
            Dim i As Integer
            ' 入力WK is indexed as (field, row), with rows in the second dimension. The loop stops
            ' at the first row whose field 0 is Nothing or empty, so rows after such a gap are
            ' never read.
            For L99 As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, L99) Is Nothing Then Exit For
                If 入力WK(0, L99) = "" Then Exit For
                Dim gNENDO As String = 入力WK(21, L99)
                ' Field 21 holds the year as yyyyMMdd text of at least eight characters.
                ' "20210401" becomes "2021/04/01", and a shorter value makes Substring throw.
                Dim nen As String = gNENDO.Substring(0, 4) & "/" & gNENDO.Substring(4, 2) & "/" & gNENDO.Substring(6, 2)

                'UPDATE更新
                If 入力WK(25, L99) = "2F6" And _
                       入力WK(24, L99) = 1 And _
                       ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, L99) & " AND TCD = " & 入力WK(22, L99) & " AND HCD = " & 入力WK(23, L99), 0) = 1 Then

                    ' Reached only for rows whose field 25 is "2F6", whose field 24 is 1, and
                    ' whose CONTL SEL lookup by year, prefecture and insurer returns 1. Because
                    ' And does not short-circuit, that lookup runs for every row read.
                    Dim HENGE As String = ""
                    HENGE = ""
                    workStr = ""
                    '作成単位
                    workStr = workStr & "UPDATE 様式22HF2N"
                    workStr = workStr & "   SET "
                    '変化データ
                    If 入力WK(24, L99) = 1 Then
                        ' HENGE is empty before the first assignment and "," after it, so the SET
                        ' items are joined by commas with none in front.
                        workStr = workStr & HENGE & "H001 = " & 数値項目値(入力WK(1, L99))  '全体
                        HENGE = ","
                    End If
                    '条件データ
                    workStr = workStr & " WHERE "
                    ' The WHERE clause matches on the slash-formatted year in quotes, with the
                    ' prefecture and insurer from fields 22 and 23 inserted unquoted.
                    workStr = workStr & "年度 = '" & nen & "'"
                    workStr = workStr & " AND 都道府県番号 = " & 入力WK(22, L99)
                    workStr = workStr & " AND 保険者番号 = " & 入力WK(23, L99)
                    If 入力WK(24, L99) = 1 Then
                        ' This inner test repeats the outer condition, so each qualifying row runs
                        ' exactly one UPDATE.
                        i = DBC.ExecuteSql5(workStr)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD022F2続入1 " & ex.Message, ex)
        End Try
        基FD022F2続入1 = True
    End Function

    ''' <summary>
    ''' Follows the same row walk as 基FD022F2続入1. Rows are chosen by field 24 equal to gNO1, and the
    ''' SET columns take gINDX as a two-digit suffix, so one column group gets text field 1 and
    ''' numeric fields 2 to 6.
    ''' </summary>
    Public Function 基FD022F2続入2(ByVal gINDX As Integer, ByVal gNO1 As Integer) As Boolean
        Dim workStr As String = ""
        基FD022F2続入2 = False
        Try
            If 入力WK Is Nothing Then
                Exit Function
            End If

            'データ設定
            workStr = ""
            Dim i As Integer
            For L99 As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, L99) Is Nothing Then Exit For
                If 入力WK(0, L99) = "" Then Exit For
                Dim gNENDO As String = 入力WK(21, L99)
                Dim nen As String = gNENDO.Substring(0, 4) & "/" & gNENDO.Substring(4, 2) & "/" & gNENDO.Substring(6, 2)

                'UPDATE更新
                If 入力WK(25, L99) = "2F6" And _
                       入力WK(24, L99) = gNO1 And _
                       ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, L99) & " AND TCD = " & 入力WK(22, L99) & " AND HCD = " & 入力WK(23, L99), 0) = 1 Then

                    Dim HENGE As String = ""
                    HENGE = ""
                    workStr = ""
                    '作成単位
                    workStr = workStr & "UPDATE 様式22HF2N"
                    workStr = workStr & "   SET "
                    '変化データ
                    If 入力WK(24, L99) = gNO1 Then
                        ' For gINDX 3, this sets H01003 from field 1 through ToSqlTextLiteral, and
                        ' the lines below set H05603 to H06003 from fields 2 to 6.
                        workStr = workStr & HENGE & "H010" & Val(gINDX).ToString("00") & " = " & ToSqlTextLiteral(入力WK(1, L99))
                        HENGE = ","
                    End If
                    If 入力WK(24, L99) = gNO1 Then
                        ' Val keeps the leading number, so "12" and "12abc" both give 12, and a
                        ' blank or non-numeric field gives 0.
                        workStr = workStr & HENGE & "H056" & Val(gINDX).ToString("00") & " = " & Val(入力WK(2, L99))
                        HENGE = ","
                    End If
                    If 入力WK(24, L99) = gNO1 Then
                        workStr = workStr & HENGE & "H057" & Val(gINDX).ToString("00") & " = " & Val(入力WK(3, L99))
                        HENGE = ","
                    End If
                    If 入力WK(24, L99) = gNO1 Then
                        workStr = workStr & HENGE & "H058" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, L99))
                        HENGE = ","
                    End If
                    If 入力WK(24, L99) = gNO1 Then
                        workStr = workStr & HENGE & "H059" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, L99))
                        HENGE = ","
                    End If
                    If 入力WK(24, L99) = gNO1 Then
                        workStr = workStr & HENGE & "H060" & Val(gINDX).ToString("00") & " = " & Val(入力WK(6, L99))
                        HENGE = ","
                    End If
                    '条件データ
                    workStr = workStr & " WHERE "
                    workStr = workStr & "年度 = '" & nen & "'"
                    workStr = workStr & " AND 都道府県番号 = " & 入力WK(22, L99)
                    workStr = workStr & " AND 保険者番号 = " & 入力WK(23, L99)
                    If 入力WK(24, L99) = gNO1 Then
                        i = DBC.ExecuteSql5(workStr)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD022F2続入2 " & ex.Message, ex)
        End Try
        基FD022F2続入2 = True
    End Function

    ''' <summary>
    ''' For rows whose field 24 is 6, updates the H056I to H060I group from fields 2 to 6. It also
    ''' copies 省令8条 from CONTL's 算定省令 for the same year, prefecture and insurer.
    ''' </summary>
    Public Function 基FD022F2続入3() As Boolean
        Dim workStr As String = ""
        基FD022F2続入3 = False
        Try
            If 入力WK Is Nothing Then
                Exit Function
            End If

            'データ設定
            workStr = ""
            Dim i As Integer
            For L99 As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, L99) Is Nothing Then Exit For
                If 入力WK(0, L99) = "" Then Exit For
                Dim gNENDO As String = 入力WK(21, L99)
                Dim nen As String = gNENDO.Substring(0, 4) & "/" & gNENDO.Substring(4, 2) & "/" & gNENDO.Substring(6, 2)
                Dim T22 As String = 入力WK(22, L99)
                Dim H23 As String = 入力WK(23, L99)

                'UPDATE更新
                If 入力WK(25, L99) = "2F6" And _
                       入力WK(24, L99) = 6 And _
                       ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, L99) & " AND TCD = " & 入力WK(22, L99) & " AND HCD = " & 入力WK(23, L99), 0) = 1 Then

                    Dim HENGE As String = ""
                    HENGE = ""
                    workStr = ""
                    '作成単位
                    workStr = workStr & "UPDATE 様式22HF2N"
                    workStr = workStr & "   SET "
                    '変化データ
                    If 入力WK(24, L99) = 6 Then
                        workStr = workStr & HENGE & "H056I = " & Val(入力WK(2, L99))
                        HENGE = ","
                    End If
                    If 入力WK(24, L99) = 6 Then
                        workStr = workStr & HENGE & "H057I = " & Val(入力WK(3, L99))
                        HENGE = ","
                    End If
                    If 入力WK(24, L99) = 6 Then
                        workStr = workStr & HENGE & "H058I = " & Val(入力WK(4, L99))
                        HENGE = ","
                    End If
                    If 入力WK(24, L99) = 6 Then
                        workStr = workStr & HENGE & "H059I = " & Val(入力WK(5, L99))
                        HENGE = ","
                    End If
                    If 入力WK(24, L99) = 6 Then
                        workStr = workStr & HENGE & "H060I = " & Val(入力WK(6, L99))
                        HENGE = ","
                    End If
                    ' This lookup uses the raw yyyyMMdd text from field 21 and quotes its result
                    ' as text, while the WHERE clause below uses the slash-formatted year.
                    workStr = workStr & HENGE & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & gNENDO & " AND TCD=" & T22 & " AND HCD=" & H23, 0) & "'"
                    HENGE = ","
                    '条件データ
                    workStr = workStr & " WHERE "
                    workStr = workStr & "年度 = '" & nen & "'"
                    workStr = workStr & " AND 都道府県番号 = " & 入力WK(22, L99)
                    workStr = workStr & " AND 保険者番号 = " & 入力WK(23, L99)
                    If 入力WK(24, L99) = 6 Then
                        i = DBC.ExecuteSql5(workStr)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD022F2続入3 " & ex.Message, ex)
        End Try
        基FD022F2続入3 = True
    End Function

    ''' <summary>
    ''' Deletes a 様式22HF2N record for each CONTL row whose field 106 is 1 and field 25 is 0. The
    ''' record is found by the year in field 1 and the prefecture and insurer in fields 2 and 3.
    ''' Returns True only after every delete has run.
    ''' </summary>
    Public Function 基FD022F2続削() As Boolean
        Dim workStr As String = ""
        基FD022F2続削 = False
        Try
            'データ設定
            workStr = ""
            Dim i As Integer
            ' CONTL uses the same (field, row) layout and ends at the first row whose field 0 is
            ' empty.
            For L99 As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, L99) = "" Then Exit For
                If CONTL(106, L99) = 1 And _
                   CONTL(25, L99) = 0 Then
                    Dim gNENDO As String = CONTL(1, L99)
                    ' The parsed DateTime is assigned to a String, so it is turned back into text
                    ' in the current culture's default date-time format. That text becomes the
                    ' year literal in the WHERE clause.
                    Dim nen As String = DateTime.Parse(gNENDO.Substring(0, 4) & "/" & gNENDO.Substring(4, 2) & "/" & gNENDO.Substring(6, 2))

                    '作成単位
                    workStr = ""
                    workStr = workStr & "DELETE FROM 様式22HF2N"
                    workStr = workStr & " WHERE "
                    workStr = workStr & "年度 = '" & nen & "'"
                    workStr = workStr & " AND 都道府県番号 = " & CONTL(2, L99)
                    workStr = workStr & " AND 保険者番号 = " & CONTL(3, L99)
                    i = DBC.ExecuteSql5(workStr)

                End If
            Next

            基FD022F2続削 = True

        Catch ex As Exception
            Throw New Exception("基FD022F2続削 " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Inserts a blank 様式22HF2N record for each CONTL row in the requested prefecture whose fields
    ''' 106 and 25 are both 1 and whose Exist check returns True. H01001 to H01009 and 省令8条 start as
    ''' empty strings.
    ''' </summary>
    Public Function 基FD022F2続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim workStr As String = ""
        基FD022F2続前 = False
        Try
            'データ設定
            workStr = ""
            Dim i As Integer
            For L99 As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, L99) = "" Then Exit For
                ' The prefecture is compared as two-digit text, so a gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ of "7" matches
                ' "07". Because And does not short-circuit, Exist and Decimal.Parse of field 3 run
                ' for every row read, and a non-numeric field 3 throws.
                If CONTL(2, L99) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And _
                   Exist(2, Decimal.Parse(CONTL(3, L99)), "様式22HF2N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, L99)) = True And _
                   CONTL(106, L99) = 1 And _
                   CONTL(25, L99) = 1 Then

                    '作成単位
                    workStr = ""
                    workStr = workStr & "Insert Into 様式22HF2N"
                    workStr = workStr & "  ("
                    workStr = workStr & "年度"
                    workStr = workStr & ",都道府県番号"
                    workStr = workStr & ",保険者番号"
                    workStr = workStr & ",H01001"
                    workStr = workStr & ",H01002"
                    workStr = workStr & ",H01003"
                    workStr = workStr & ",H01004"
                    workStr = workStr & ",H01005"
                    workStr = workStr & ",H01006"
                    workStr = workStr & ",H01007"
                    workStr = workStr & ",H01008"
                    workStr = workStr & ",H01009"
                    workStr = workStr & ",省令8条"
                    workStr = workStr & ") Values  ("
                    ' A blank year is stored as null. Any other year is quoted as passed.
                    workStr = workStr & If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    workStr = workStr & "," & CONTL(2, L99)
                    workStr = workStr & "," & CONTL(3, L99)
                    ' Ten empty literals follow, one for each of the nine H010 columns plus 省令8条.
                    workStr = workStr & ",''"
                    workStr = workStr & ",''"
                    workStr = workStr & ",''"
                    workStr = workStr & ",''"
                    workStr = workStr & ",''"
                    workStr = workStr & ",''"
                    workStr = workStr & ",''"
                    workStr = workStr & ",''"
                    workStr = workStr & ",''"
                    workStr = workStr & ",''"
                    workStr = workStr & ")"
                    i = DBC.ExecuteSql5(workStr)
                End If
            Next

            基FD022F2続前 = True
        Catch ex As Exception
            Throw New Exception("基FD022F2続前 " & ex.Message, ex)
        End Try
    End Function

End Class
