Partial Public Class FPDCLASSck
#Region "変数定義"

#End Region
#Region "様式"

    ''' <summary>
    ''' Writes rows from 入力WK back into 様式21HF3N and 様式21HF32N. Columns 1 to 5 of a row fill the
    ''' same columns that 基FD021F3続01 to 04 write after the key. gNO1 to gNO4 choose which of the
    ''' four column groups a row updates, and gINDX picks the two-digit column suffix. It returns
    ''' False only when 入力WK is Nothing. Failures are rethrown with the routine name in front.
    ''' </summary>
    Public Function 基FD021F3続入1(ByVal gINDX As Integer, ByVal gNO1 As Integer, ByVal gNO2 As Integer, ByVal gNO3 As Integer, ByVal gNO4 As Integer) As Boolean
        基FD021F3続入1 = False
        Try
            ' Without a work array there is nothing to write, so the call ends here without
            ' touching the database.
            If 入力WK Is Nothing Then
                基FD021F3続入1 = False
                Exit Function

            End If

            Dim wstrSQL As String = ""
            ' 入力WK is indexed as (field, row). The loop stops at the first row whose field 0 is
            ' Nothing or empty, so any rows after that gap are skipped.
            For i As Integer = 0 To Me.入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If

                Dim wNen As String = 入力WK(21, i)
                ' Field 21 must hold at least eight characters in yyyyMMdd form, so "20190401"
                ' becomes "2019/04/01". A shorter value makes Substring throw, and that ends the
                ' whole call through the Catch.
                Dim wDate As String = wNen.Substring(0, 4) & "/" & wNen.Substring(4, 2) & "/" & wNen.Substring(6, 2)
                Dim wTDK As String = 入力WK(22, i)
                Dim wHKK As String = 入力WK(23, i)

                '１Ｆ７に
                If (CType(入力WK(25, i), String) = "1F7") And (CType(入力WK(24, i), Double) = gNO1 Or CType(入力WK(24, i), Double) = gNO2 Or CType(入力WK(24, i), Double) = gNO3 Or CType(入力WK(24, i), Double) = gNO4) _
                    And (CType(ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0), Double) = 1) Then
                    ' A row gets here only when all three checks pass: field 25 is "1F7", field 24
                    ' equals one of gNO1 to gNO4, and the CONTL SEL value for its year, prefecture
                    ' and insurer is 1. wHENKOU is empty before the first assignment and "," after
                    ' it, so the SET list has no leading comma.
                    Dim wHENKOU As String = ""
                    wHENKOU = ""
                    wstrSQL = ""


                    wstrSQL += "UPDATE 様式21HF3N"
                    wstrSQL += "   SET "
                    If (CType(入力WK(24, i), Double)) = gNO1 Then
                        ' Only H010 goes through ToSqlTextLiteral as text. All other values pass
                        ' through Val, so a non-numeric cell is stored as 0. If two of the gNO
                        ' values are equal, one row sets both groups in the same statement.
                        wstrSQL += wHENKOU & "H010" & Val(gINDX).ToString("00") & " = " & ToSqlTextLiteral(入力WK(1, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO1 Then
                        wstrSQL += wHENKOU & "H071" & Val(gINDX).ToString("00") & " = " & Val(入力WK(2, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO1 Then
                        wstrSQL += wHENKOU & "H078" & Val(gINDX).ToString("00") & " = " & Val(入力WK(3, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO1 Then
                        wstrSQL += wHENKOU & "H079" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO1 Then
                        wstrSQL += wHENKOU & "H080" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, i))
                        wHENKOU = ","
                    End If

                    If (CType(入力WK(24, i), Double)) = gNO2 Then
                        wstrSQL += wHENKOU & "H081" & Val(gINDX).ToString("00") & " = " & Val(入力WK(2, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO2 Then
                        wstrSQL += wHENKOU & "H088" & Val(gINDX).ToString("00") & " = " & Val(入力WK(3, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO2 Then
                        wstrSQL += wHENKOU & "H089" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO2 Then
                        wstrSQL += wHENKOU & "H090" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, i))
                        wHENKOU = ","
                    End If

                    ' 省令8条 is appended for every row that passes, whatever group it matches. Its
                    ' CONTL lookup uses the raw yyyyMMdd text, while the WHERE below uses the
                    ' slashed date.
                    wstrSQL += wHENKOU & "省令8条 = '" & ワーク参照2("CONTL", "算定省令", "NENDO=" & wNen & " AND TCD=" & wTDK & " AND HCD=" & wHKK, 0) & "'"

                    wHENKOU = ","

                    wstrSQL += " WHERE "                'TBL.Keyし追加
                    wstrSQL += "年度 = '" & wDate & "'"
                    wstrSQL += " AND 都道府県番号 = " & 入力WK(22, i)
                    wstrSQL += " AND 保険者番号 = " & 入力WK(23, i)
                    ' Only gNO1 and gNO2 rows run this statement. For a gNO3 or gNO4 row, the
                    ' statement holds only the 省令8条 assignment and is discarded.
                    If (CType(入力WK(24, i), Double) = gNO1) Or (CType(入力WK(24, i), Double) = gNO2) Then
                        Call DBC.ExecuteSql5(wstrSQL)
                    End If

                    ' Both the separator and the text are reset, so the second statement does not
                    ' inherit the first one's SET list.
                    wHENKOU = ""
                    wstrSQL = ""

                    wstrSQL += ""
                    wstrSQL += "UPDATE 様式21HF32N"
                    wstrSQL += "   SET "
                    ' gNO3 fills H091, H098, H099 and H100, and gNO4 fills H101, H108, H109 and
                    ' H110, all from fields 2 to 5. This statement has no 省令8条.
                    If (CType(入力WK(24, i), Double)) = gNO3 Then
                        wstrSQL += wHENKOU & "H091" & Val(gINDX).ToString("00") & " = " & Val(入力WK(2, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO3 Then
                        wstrSQL += wHENKOU & "H098" & Val(gINDX).ToString("00") & " = " & Val(入力WK(3, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO3 Then
                        wstrSQL += wHENKOU & "H099" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO3 Then
                        wstrSQL += wHENKOU & "H100" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO4 Then
                        wstrSQL += wHENKOU & "H101" & Val(gINDX).ToString("00") & " = " & Val(入力WK(2, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO4 Then
                        wstrSQL += wHENKOU & "H108" & Val(gINDX).ToString("00") & " = " & Val(入力WK(3, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO4 Then
                        wstrSQL += wHENKOU & "H109" & Val(gINDX).ToString("00") & " = " & Val(入力WK(4, i))
                        wHENKOU = ","
                    End If
                    If (CType(入力WK(24, i), Double)) = gNO4 Then
                        wstrSQL += wHENKOU & "H110" & Val(gINDX).ToString("00") & " = " & Val(入力WK(5, i))
                        wHENKOU = ","
                    End If

                    wstrSQL += " WHERE "                'TBL.Keyし追加
                    wstrSQL += "年度 = '" & wDate & "'"
                    wstrSQL += " AND 都道府県番号 = " & 入力WK(22, i)
                    wstrSQL += " AND 保険者番号 = " & 入力WK(23, i)
                    ' For a gNO1 or gNO2 row this SET list is empty, and the check here keeps that
                    ' invalid UPDATE from running.
                    If (CType(入力WK(24, i), Double) = gNO3) Or (CType(入力WK(24, i), Double) = gNO4) Then
                        Call DBC.ExecuteSql5(wstrSQL)
                    End If

                End If

            Next
        Catch ex As Exception
            Throw New Exception("基FD021F3続入1 " & ex.Message, ex)
        End Try
        Return True

    End Function


    ''' <summary>
    ''' Handles row 17, the row that 基FD021F3続05 writes under the fixed "1F717" key. It stores field
    ''' 1 of each matching row as 入力フラグ in 様式21HF32N, using the same row scan and CONTL SEL check as
    ''' 基FD021F3続入1.
    ''' </summary>
    Public Function 基FD021F3続入2() As Boolean
        基FD021F3続入2 = False
        Try
            If 入力WK Is Nothing Then
                基FD021F3続入2 = False
                Exit Function

            End If

            Dim wstrSQL As String = ""
            For i As Integer = 0 To Me.入力WK.GetLength(1) - 1
                If 入力WK(0, i) Is Nothing OrElse 入力WK(0, i) = "" Then
                    Exit For
                End If

                Dim wNen As String = 入力WK(21, i)
                ' Field 21 is reshaped from yyyyMMdd to yyyy/MM/dd for the WHERE clause, just as
                ' in 基FD021F3続入1.
                Dim wDate As String = wNen.Substring(0, 4) & "/" & wNen.Substring(4, 2) & "/" & wNen.Substring(6, 2)

                '１Ｆ７に
                If (CType(入力WK(25, i), String) = "1F7") And (CType(入力WK(24, i), Double) = 17) _
                    And (CType(ワーク参照2("CONTL", "SEL", "NENDO = " & 入力WK(21, i) & " AND TCD = " & 入力WK(22, i) & " AND HCD = " & 入力WK(23, i), 0), Double) = 1) Then
                    Dim wHENKOU As String = ""
                    wHENKOU = ""
                    wstrSQL = ""

                    wstrSQL += ""
                    wstrSQL += "UPDATE 様式21HF32N"
                    wstrSQL += "   SET "
                    If (CType(入力WK(24, i), Double)) = 17 Then
                        ' The value goes through 数値項目値 and is written unquoted into the SQL.
                        wstrSQL += wHENKOU & "入力フラグ = " & 数値項目値(入力WK(1, i))
                        wHENKOU = ","
                    End If

                    wstrSQL += " WHERE "                'TBL.Keyし追加
                    wstrSQL += "年度 = '" & wDate & "'"
                    wstrSQL += " AND 都道府県番号 = " & 入力WK(22, i)
                    wstrSQL += " AND 保険者番号 = " & 入力WK(23, i)
                    If (CType(入力WK(24, i), Double) = 17) Then
                        Call DBC.ExecuteSql5(wstrSQL)
                    End If
                End If

            Next
        Catch ex As Exception
            Throw New Exception("基FD021F3続入2 " & ex.Message, ex)
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Deletes the 様式21HF3N rows for each CONTL entry whose field 106 is 1 and field 18 is 0.
    ''' Entries with field 18 equal to 1 are left to 基FD021F3続前, which inserts rows for them
    ''' instead. 様式21HF32N is not touched here.
    ''' </summary>
    Public Function 基FD021F3続削() As Boolean
        基FD021F3続削 = False
        Try

            Dim wstrSQL As String = ""
            ' CONTL is indexed as (field, entry), and the scan stops at the first entry whose
            ' field 0 is empty.
            For i As Integer = 0 To Me.CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If

                If (CType(CONTL(106, i), Double) = 1) And (CType(CONTL(18, i), Double) = 0) Then
                    'DELETE
                    Dim wNen As String = CONTL(1, i)
                    ' The parsed Date is stored in a String, so the literal in the SQL follows the
                    ' current culture's date format and not the fixed yyyy/MM/dd text.
                    Dim wDate As String = Date.Parse(wNen.Substring(0, 4) & "/" & wNen.Substring(4, 2) & "/" & wNen.Substring(6, 2))
                    wstrSQL = ""
                    wstrSQL += "DELETE FROM 様式21HF3N"
                    wstrSQL += " WHERE "                'TBL.Keyし追加
                    wstrSQL += "年度 = '" & wDate & "'"
                    wstrSQL += " AND 都道府県番号 = " & CONTL(2, i)
                    wstrSQL += " AND 保険者番号 = " & CONTL(3, i)
                    ' Each matching entry is deleted by its own statement, so entries deleted
                    ' before a failure stay deleted.
                    Call DBC.ExecuteSql5(wstrSQL)
                End If

            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD021F3続削 " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a blank 様式21HF3N row for each CONTL entry in the given prefecture whose fields 106
    ''' and 18 are both 1. It returns True after the scan and rethrows any failure with the routine
    ''' name in front.
    ''' </summary>
    Public Function 基FD021F3続前(ByVal gﾈﾝﾄﾞ As String, ByVal gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String) As Boolean
        基FD021F3続前 = False
        Try
            Dim wstrSQL As String = ""
            For i As Integer = 0 To Me.CONTL.GetLength(1) - 1
                If CONTL(0, i) = "" Then
                    Exit For
                End If
                ' Field 2 must match the prefecture padded to two digits, so gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ "5"
                ' matches only "05". Field 3 must parse as a Decimal, or the call fails. Exist
                ' must also return True for this insurer number.
                If (CONTL(2, i) = Val(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString("00")) And Exist(2, Decimal.Parse(CONTL(3, i)), "様式21HF3N", "保険者番号", "年度 = '" & gﾈﾝﾄﾞ & "' AND 都道府県番号 = " & CONTL(2, i)) _
                    And (CType(CONTL(106, i), Double) = 1) And (CType(CONTL(18, i), Double) = 1) _
                    Then
                    'Insert
                    wstrSQL = ""
                    wstrSQL += "Insert Into 様式21HF3N"
                    wstrSQL += "  ("
                    wstrSQL += "年度"
                    wstrSQL += ",都道府県番号"
                    wstrSQL += ",保険者番号"
                    wstrSQL += ",H01001"
                    wstrSQL += ",H01002"
                    wstrSQL += ",H01003"
                    wstrSQL += ",H01004"
                    wstrSQL += ",H01005"
                    wstrSQL += ",H01006"
                    wstrSQL += ",H01007"
                    wstrSQL += ",H01008"
                    wstrSQL += ",H01009"
                    wstrSQL += ",省令8条"
                    wstrSQL += ") Values  ("
                    ' A blank or all-space year is inserted as null. Otherwise the text is quoted
                    ' exactly as it was passed in.
                    wstrSQL += If(gﾈﾝﾄﾞ.Trim = "", "null", "'" & gﾈﾝﾄﾞ & "'")
                    wstrSQL += "," & CONTL(2, i)
                    wstrSQL += "," & CONTL(3, i)
                    ' The ten empty strings line up one to one with H01001 to H01009 and 省令8条.
                    wstrSQL += ",''"
                    wstrSQL += ",''"
                    wstrSQL += ",''"
                    wstrSQL += ",''"
                    wstrSQL += ",''"
                    wstrSQL += ",''"
                    wstrSQL += ",''"
                    wstrSQL += ",''"
                    wstrSQL += ",''"
                    wstrSQL += ",''"
                    wstrSQL += ")"
                    Call DBC.ExecuteSql5(wstrSQL)
                End If

            Next
            Return True
        Catch ex As Exception
            Throw New Exception("基FD021F3続前 " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
