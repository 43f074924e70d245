Partial Public Class FPDCLASSck

#Region "基本情報F"
    ''' <summary>
    ''' Copies each qualifying row of 入力WK into 様式23HF04N or 様式23HF042N and returns True once every
    ''' row up to the first blank one is processed. Whether field 24 matches gNO1 or gNO2 picks the
    ''' target table. gINDX picks the column set: its two-digit form is added to every column name,
    ''' so gINDX = 3 writes H01003, H09103 … H10003 on the first table and H13103 … H14003 on the
    ''' second. When 入力WK is Nothing it returns False without touching the database.
    ''' </summary>
    Public Function 基FD023F4続入1(gINDX As Integer, gNO1 As Integer, gNO2 As Integer) As Boolean
        基FD023F4続入1 = False
        Try
            If 入力WK Is Nothing Then
                基FD023F4続入1 = False
                Exit Function
            End If
            Dim WW_INS As String = ""
            Dim DBagriDA As Integer
            ' 入力WK is indexed (field, row), so rows run along the second dimension. The loop stops
            ' at the first row whose field 0 is Nothing or empty, and any later rows are never
            ' read, even if they hold data.
            For WW_CNT As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, WW_CNT) Is Nothing OrElse 入力WK(0, WW_CNT) = "" Then
                    Exit For
                End If
                Dim WW_Date As String = 入力WK(21, WW_CNT)
                ' The first eight characters of field 21 are split 4-2-2 with slashes between
                ' them, so yyyyMMdd text becomes the yyyy/MM/dd 年度 that the WHERE clauses match.
                ' If the field is shorter than eight characters, Substring throws; the Catch
                ' rewraps that and the remaining rows are abandoned.
                Dim WW_NENDO As String = WW_Date.Substring(0, 4) & "/" & WW_Date.Substring(4, 2) & "/" & WW_Date.Substring(6, 2)
                ' A row is used only when field 25 is "3F8", field 24 equals gNO1 or gNO2, and the
                ' CONTL lookup keyed by the raw fields 21, 22 and 23 returns 1. Every other row is
                ' passed over silently.
                If 入力WK(25, WW_CNT) = "3F8" And (入力WK(24, WW_CNT) = gNO1 Or 入力WK(24, WW_CNT) = gNO2) And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, WW_CNT) & " AND TCD = " & 入力WK(22, WW_CNT) & " AND HCD = " & 入力WK(23, WW_CNT), 0) = 1 Then
                    Dim WW_SS As String = ""
                    WW_SS = ""
                    ' WW_SS is empty before the first assignment and "," after it, so the SET list
                    ' never starts with a comma, whichever assignments end up being appended.
                    WW_INS = ""
                    WW_INS += "UPDATE 様式23HF04N"
                    WW_INS += "   SET "
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        ' Only H010 is written as quoted text, with embedded single quotes
                        ' doubled. Every other column goes through Val, so an empty cell stores 0
                        ' and "1,234" stores 1, because Val stops at the first character it cannot
                        ' read as part of a number.
                        WW_INS += WW_SS & "H010" & gINDX.ToString("00") & " = '" & Replace(CStr(入力WK(1, WW_CNT)), "'", "''") & "'" : WW_SS = "," '年度
                    End If
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        WW_INS += WW_SS & "H091" & gINDX.ToString("00") & " = " & Val(入力WK(2, WW_CNT)) : WW_SS = "," '都道府県番号
                    End If
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        WW_INS += WW_SS & "H092" & gINDX.ToString("00") & " = " & Val(入力WK(3, WW_CNT)) : WW_SS = "," '保険者番号
                    End If
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        WW_INS += WW_SS & "H093" & gINDX.ToString("00") & " = " & Val(入力WK(4, WW_CNT)) : WW_SS = "," '都道府県
                    End If
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        WW_INS += WW_SS & "H094" & gINDX.ToString("00") & " = " & Val(入力WK(5, WW_CNT)) : WW_SS = "," '市町村
                    End If
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        WW_INS += WW_SS & "H095" & gINDX.ToString("00") & " = " & Val(入力WK(6, WW_CNT)) : WW_SS = "," '保険者名
                    End If
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        WW_INS += WW_SS & "H096" & gINDX.ToString("00") & " = " & Val(入力WK(7, WW_CNT)) : WW_SS = "," '組織名
                    End If
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        WW_INS += WW_SS & "H097" & gINDX.ToString("00") & " = " & Val(入力WK(8, WW_CNT)) : WW_SS = "," '記載者名
                    End If
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        WW_INS += WW_SS & "H098" & gINDX.ToString("00") & " = " & Val(入力WK(9, WW_CNT)) : WW_SS = "," '電話番号
                    End If
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        WW_INS += WW_SS & "H099" & gINDX.ToString("00") & " = " & Val(入力WK(10, WW_CNT)) : WW_SS = "," 'FAX番号
                    End If
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        WW_INS += WW_SS & "H100" & gINDX.ToString("00") & " = " & Val(入力WK(11, WW_CNT)) : WW_SS = "," 'EMAIL
                    End If
                    ' 都道府県番号 and 保険者番号 come straight from fields 22 and 23 without quotes, so
                    ' those fields must hold numeric text for the statement to parse.
                    WW_INS += " WHERE "
                    WW_INS += "年度 = '" & WW_NENDO.Replace("'", "''") & "'"
                    WW_INS += " AND 都道府県番号 = " & 入力WK(22, WW_CNT)
                    WW_INS += " AND 保険者番号 = " & 入力WK(23, WW_CNT)
                    ' For a gNO2 row this statement is still built, with an empty SET list, but it
                    ' is sent only for gNO1 rows. An UPDATE that matches no row changes nothing,
                    ' so the keyed row must already exist in the table, for example from
                    ' 基FD023F4続前.
                    If 入力WK(24, WW_CNT) = gNO1 Then
                        DBagriDA = DBC.ExecuteSql5(WW_INS)
                    End If

                    ' The second statement uses the same three-part key. If gNO1 and gNO2 are
                    ' equal, one row updates both tables; H010 has no counterpart on 様式23HF042N.
                    WW_SS = ""
                    WW_INS = ""
                    WW_INS += "UPDATE 様式23HF042N"
                    WW_INS += "   SET "
                    If 入力WK(24, WW_CNT) = gNO2 Then
                        WW_INS += WW_SS & "H131" & gINDX.ToString("00") & " = " & Val(入力WK(2, WW_CNT)) : WW_SS = "," '都道府県番号
                    End If
                    If 入力WK(24, WW_CNT) = gNO2 Then
                        WW_INS += WW_SS & "H132" & gINDX.ToString("00") & " = " & Val(入力WK(3, WW_CNT)) : WW_SS = "," '保険者番号
                    End If
                    If 入力WK(24, WW_CNT) = gNO2 Then
                        WW_INS += WW_SS & "H133" & gINDX.ToString("00") & " = " & Val(入力WK(4, WW_CNT)) : WW_SS = "," '都道府県
                    End If
                    If 入力WK(24, WW_CNT) = gNO2 Then
                        WW_INS += WW_SS & "H134" & gINDX.ToString("00") & " = " & Val(入力WK(5, WW_CNT)) : WW_SS = "," '市町村
                    End If
                    If 入力WK(24, WW_CNT) = gNO2 Then
                        WW_INS += WW_SS & "H135" & gINDX.ToString("00") & " = " & Val(入力WK(6, WW_CNT)) : WW_SS = "," '保険者名
                    End If
                    If 入力WK(24, WW_CNT) = gNO2 Then
                        WW_INS += WW_SS & "H136" & gINDX.ToString("00") & " = " & Val(入力WK(7, WW_CNT)) : WW_SS = "," '組織名
                    End If
                    If 入力WK(24, WW_CNT) = gNO2 Then
                        WW_INS += WW_SS & "H137" & gINDX.ToString("00") & " = " & Val(入力WK(8, WW_CNT)) : WW_SS = "," '記載者名
                    End If
                    If 入力WK(24, WW_CNT) = gNO2 Then
                        WW_INS += WW_SS & "H138" & gINDX.ToString("00") & " = " & Val(入力WK(9, WW_CNT)) : WW_SS = "," '電話番号
                    End If
                    If 入力WK(24, WW_CNT) = gNO2 Then
                        WW_INS += WW_SS & "H139" & gINDX.ToString("00") & " = " & Val(入力WK(10, WW_CNT)) : WW_SS = "," 'FAX番号
                    End If
                    If 入力WK(24, WW_CNT) = gNO2 Then
                        WW_INS += WW_SS & "H140" & gINDX.ToString("00") & " = " & Val(入力WK(11, WW_CNT)) : WW_SS = "," 'EMAIL
                    End If
                    WW_INS += " WHERE "
                    WW_INS += "年度 = '" & WW_NENDO & "'"
                    WW_INS += " AND 都道府県番号 = " & 入力WK(22, WW_CNT)
                    WW_INS += " AND 保険者番号 = " & 入力WK(23, WW_CNT)
                    ' Only gNO2 rows send this statement; for a gNO1 row its SET list stays empty
                    ' and it is dropped.
                    If 入力WK(24, WW_CNT) = gNO2 Then
                        DBagriDA = DBC.ExecuteSql5(WW_INS)
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any failure, whether a bad date field, a failed lookup or a database error, is
            ' rethrown with the method name prefixed and the original kept as the inner exception.
            ' Statements already executed for earlier rows stay applied.
            Throw New Exception("基FD023F4続入1 " & ex.Message, ex)
        End Try
        基FD023F4続入1 = True
    End Function
    ''' <summary>
    ''' Walks and filters rows the same way as 基FD023F4続入1, but with fixed selectors instead of
    ''' parameters. A field 24 value of 9 writes the I-suffixed H091I–H100I columns plus 省令8条 on
    ''' 様式23HF04N. A value of 10 writes H131I–H140I on 様式23HF042N.
    ''' </summary>
    Public Function 基FD023F4続入2() As Boolean
        基FD023F4続入2 = False
        Try
            If 入力WK Is Nothing Then
                基FD023F4続入2 = False
                Exit Function
            End If
            Dim WW_INS As String = ""
            Dim DBagriDA As Integer
            For WW_CNT As Integer = 0 To 入力WK.GetLength(1) - 1
                If 入力WK(0, WW_CNT) Is Nothing OrElse 入力WK(0, WW_CNT) = "" Then
                    Exit For
                End If
                Dim WW_Date As String = 入力WK(21, WW_CNT)
                Dim WW_NENDO As String = WW_Date.Substring(0, 4) & "/" & WW_Date.Substring(4, 2) & "/" & WW_Date.Substring(6, 2)
                ' The raw key fields are kept because the 省令8条 lookup below filters CONTL by the
                ' unformatted date and codes, not by the slash-formatted 年度.
                Dim WW_TDFKBG As String = 入力WK(22, WW_CNT) '都道府県番号
                Dim WW_HKSH_NO As String = 入力WK(23, WW_CNT)
                If 入力WK(25, WW_CNT) = "3F8" And (入力WK(24, WW_CNT) = 9 Or 入力WK(24, WW_CNT) = 10) And ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, WW_CNT) & " AND TCD = " & 入力WK(22, WW_CNT) & " AND HCD = " & 入力WK(23, WW_CNT), 0) = 1 Then
                    Dim WW_SS As String = ""
                    WW_SS = ""
                    WW_INS = ""
                    WW_INS += "UPDATE 様式23HF04N"
                    WW_INS += "   SET "
                    If 入力WK(24, WW_CNT) = 9 Then
                        WW_INS += WW_SS & "H091I = " & Val(入力WK(2, WW_CNT)) : WW_SS = "," '都道府県番号
                    End If
                    If 入力WK(24, WW_CNT) = 9 Then
                        WW_INS += WW_SS & "H092I = " & Val(入力WK(3, WW_CNT)) : WW_SS = "," '保険者番号
                    End If
                    If 入力WK(24, WW_CNT) = 9 Then
                        WW_INS += WW_SS & "H093I = " & Val(入力WK(4, WW_CNT)) : WW_SS = "," '都道府県
                    End If
                    If 入力WK(24, WW_CNT) = 9 Then
                        WW_INS += WW_SS & "H094I = " & Val(入力WK(5, WW_CNT)) : WW_SS = "," '市町村
                    End If
                    If 入力WK(24, WW_CNT) = 9 Then
                        WW_INS += WW_SS & "H095I = " & Val(入力WK(6, WW_CNT)) : WW_SS = "," '保険者名
                    End If
                    If 入力WK(24, WW_CNT) = 9 Then
                        WW_INS += WW_SS & "H096I = " & Val(入力WK(7, WW_CNT)) : WW_SS = "," '組織名
                    End If
                    If 入力WK(24, WW_CNT) = 9 Then
                        WW_INS += WW_SS & "H097I = " & Val(入力WK(8, WW_CNT)) : WW_SS = "," '記載者名
                    End If
                    If 入力WK(24, WW_CNT) = 9 Then
                        WW_INS += WW_SS & "H098I = " & Val(入力WK(9, WW_CNT)) : WW_SS = "," '電話番号
                    End If
                    If 入力WK(24, WW_CNT) = 9 Then
                        WW_INS += WW_SS & "H099I = " & Val(入力WK(10, WW_CNT)) : WW_SS = "," 'FAX番号
                    End If
                    If 入力WK(24, WW_CNT) = 9 Then
                        WW_INS += WW_SS & "H100I = " & Val(入力WK(11, WW_CNT)) : WW_SS = "," 'EMAIL
                    End If
                    ' 省令8条 is appended outside any field-24 check, so for a row with 10 the unsent
                    ' first statement holds only this clause. For a row with 9 it follows the
                    ' EMAIL column after a comma. The lookup result is written as quoted text.
                    WW_INS += WW_SS & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & WW_Date & " AND TCD=" & WW_TDFKBG & " AND HCD=" & WW_HKSH_NO, 0) & "'" : WW_SS = ","

                    WW_INS += " WHERE "
                    WW_INS += "年度 = '" & WW_NENDO & "'"
                    WW_INS += " AND 都道府県番号 = " & 入力WK(22, WW_CNT)
                    WW_INS += " AND 保険者番号 = " & 入力WK(23, WW_CNT)
                    ' Only a row with 9 sends this statement; a row with 10 sends only the second
                    ' one below.
                    If 入力WK(24, WW_CNT) = 9 Then
                        DBagriDA = DBC.ExecuteSql5(WW_INS)
                    End If


                    WW_SS = ""
                    WW_INS = ""
                    WW_INS += "UPDATE 様式23HF042N"
                    WW_INS += "   SET "
                    If 入力WK(24, WW_CNT) = 10 Then
                        WW_INS += WW_SS & "H131I = " & Val(入力WK(2, WW_CNT)) : WW_SS = "," '都道府県番号
                    End If
                    If 入力WK(24, WW_CNT) = 10 Then
                        WW_INS += WW_SS & "H132I = " & Val(入力WK(3, WW_CNT)) : WW_SS = "," '保険者番号
                    End If
                    If 入力WK(24, WW_CNT) = 10 Then
                        WW_INS += WW_SS & "H133I = " & Val(入力WK(4, WW_CNT)) : WW_SS = "," '都道府県
                    End If
                    If 入力WK(24, WW_CNT) = 10 Then
                        WW_INS += WW_SS & "H134I = " & Val(入力WK(5, WW_CNT)) : WW_SS = "," '市町村
                    End If
                    If 入力WK(24, WW_CNT) = 10 Then
                        WW_INS += WW_SS & "H135I = " & Val(入力WK(6, WW_CNT)) : WW_SS = "," '保険者名
                    End If
                    If 入力WK(24, WW_CNT) = 10 Then
                        WW_INS += WW_SS & "H136I = " & Val(入力WK(7, WW_CNT)) : WW_SS = "," '組織名
                    End If
                    If 入力WK(24, WW_CNT) = 10 Then
                        WW_INS += WW_SS & "H137I = " & Val(入力WK(8, WW_CNT)) : WW_SS = "," '記載者名
                    End If
                    If 入力WK(24, WW_CNT) = 10 Then
                        WW_INS += WW_SS & "H138I = " & Val(入力WK(9, WW_CNT)) : WW_SS = "," '電話番号
                    End If
                    If 入力WK(24, WW_CNT) = 10 Then
                        WW_INS += WW_SS & "H139I = " & Val(入力WK(10, WW_CNT)) : WW_SS = "," 'FAX番号
                    End If
                    If 入力WK(24, WW_CNT) = 10 Then
                        WW_INS += WW_SS & "H140I = " & Val(入力WK(11, WW_CNT)) : WW_SS = "," 'EMAIL
                    End If
                    WW_INS += " WHERE "
                    WW_INS += "年度 = '" & WW_NENDO & "'"
                    WW_INS += " AND 都道府県番号 = " & 入力WK(22, WW_CNT)
                    WW_INS += " AND 保険者番号 = " & 入力WK(23, WW_CNT)
                    If 入力WK(24, WW_CNT) = 10 Then
                        DBagriDA = DBC.ExecuteSql5(WW_INS)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New Exception("基FD023F4続入2 " & ex.Message, ex)
        End Try
        基FD023F4続入2 = True
    End Function
    ''' <summary>
    ''' Deletes from 様式23HF04N each row whose CONTL entry has field 106 = 1 and field 35 = 0. The
    ''' key is 年度, 都道府県番号 = field 2 and 保険者番号 = field 3. CONTL is read up to the first entry with an
    ''' empty field 0, and the method returns True unless something throws.
    ''' </summary>
    Public Function 基FD023F4続削() As Boolean
        基FD023F4続削 = False
        Try
            Dim WW_INS As String = ""
            Dim DBagriDA As Integer
            For WW_CNT As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, WW_CNT) = "" Then
                    Exit For
                End If
                If CONTL(106, WW_CNT) = 1 And CONTL(35, WW_CNT) = 0 Then
                    Dim WW_Date As String = CONTL(1, WW_CNT)
                    ' The yyyyMMdd value is parsed into a DateTime and then turned back into a
                    ' String by implicit conversion. As a result, the 年度 text in this WHERE clause
                    ' follows the current culture's short date format, not the fixed yyyy/MM/dd
                    ' used by the update methods. Text that is not a valid date throws from
                    ' DateTime.Parse.
                    Dim WW_NENDO As String = DateTime.Parse(WW_Date.Substring(0, 4) & "/" & WW_Date.Substring(4, 2) & "/" & WW_Date.Substring(6, 2))
                    WW_INS = ""
                    WW_INS += "DELETE FROM 様式23HF04N"
                    WW_INS += " WHERE "
                    WW_INS += "年度 = '" & WW_NENDO & "'"
                    WW_INS += " AND 都道府県番号 = " & CONTL(2, WW_CNT)
                    WW_INS += " AND 保険者番号 = " & CONTL(3, WW_CNT)
                    DBagriDA = DBC.ExecuteSql5(WW_INS)

                End If
            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD023F4続削 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a placeholder 様式23HF04N row for each CONTL entry in the requested 都道府県 that has
    ''' field 106 = 1 and field 35 = 1 and for which Exist(...) returns true. This gives the later
    ''' updates a row with the same key to match.
    ''' </summary>
    Public Function 基FD023F4続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD023F4続前 = False
        Try
            Dim WW_INS As String = ""
            Dim DBagriDA As Integer
            For WW_CNT As Integer = 0 To CONTL.GetLength(1) - 1
                If CONTL(0, WW_CNT) = "" Then
                    Exit For
                End If
                ' The prefecture parameter is normalised with Val and "00", so "7" and "07" both
                ' compare against "07"; CONTL field 2 therefore has to be stored two digits wide
                ' to match. Field 3 goes through Decimal.Parse, which throws on blank or
                ' non-numeric text and aborts the loop.
                If CONTL(2, WW_CNT) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00") And Exist(2, Decimal.Parse(CONTL(3, WW_CNT)), "様式23HF04N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, WW_CNT)) And CONTL(106, WW_CNT) = 1 And CONTL(35, WW_CNT) = 1 Then '（個別ファイル）ファイルが存在しない場合かつ新規の場合
                    WW_INS = ""
                    WW_INS += "Insert Into 様式23HF04N"
                    WW_INS += "  ("
                    WW_INS += "年度"
                    WW_INS += ",都道府県番号"
                    WW_INS += ",保険者番号"
                    WW_INS += ",H01001"
                    WW_INS += ",H01002"
                    WW_INS += ",H01003"
                    WW_INS += ",H01004"
                    WW_INS += ",H01005"
                    WW_INS += ",H01006"
                    WW_INS += ",H01007"
                    WW_INS += ",H01008"
                    WW_INS += ",H01009"
                    WW_INS += ",省令8条"
                    WW_INS += ") Values  ("
                    ' A blank 年度 parameter is stored as SQL null. Otherwise it is inserted exactly
                    ' as passed, so its format determines what the 年度 conditions in the update and
                    ' delete methods have to match.
                    WW_INS += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'") ' 年度
                    WW_INS += "," & CONTL(2, WW_CNT) '都道府県コード
                    WW_INS += "," & CONTL(3, WW_CNT) '保険者番号
                    ' H01001 to H01009 and 省令8条 all start as empty strings. 基FD023F4続入1 overwrites
                    ' H010xx for gINDX values 1 to 9, and 基FD023F4続入2 fills 省令8条.
                    WW_INS += ",''"
                    WW_INS += ",''"
                    WW_INS += ",''"
                    WW_INS += ",''"
                    WW_INS += ",''"
                    WW_INS += ",''"
                    WW_INS += ",''"
                    WW_INS += ",''"
                    WW_INS += ",''"
                    WW_INS += ",''" '省令8条
                    WW_INS += ")"
                    DBagriDA = DBC.ExecuteSql5(WW_INS)
                End If
            Next
        Catch ex As Exception
            ' Rows inserted before the failure remain; the caller sees one exception labelled with
            ' this method's name.
            Throw New Exception("基FD023F4続前 " & ex.Message, ex)
        End Try
        基FD023F4続前 = True
    End Function
#End Region


End Class
