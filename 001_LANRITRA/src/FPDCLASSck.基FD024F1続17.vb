' Appends comma-separated records for one year, prefecture and insurer to a text file in code page
' 932 (Shift_JIS), one record per database row. Each function builds a SQL query from its
' parameters, reads rows through DBC.ExecuteSql2, and writes each row as a quoted key followed by
' three zero fields and the row's data columns. The key is a fixed prefix, the two-digit year, the
' two-digit prefecture number and a three-digit insurer code. Both functions share OUTCNT, reset
' on each call, and CHKCNT, which adds up rows across calls.
Imports CHKIB.ModuleCHK
Imports System.Data.Odbc
Imports CHKIB.ModuleIKN
Imports CHKIB.ModuleJBS

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True only when the whole loop finishes. A failure inside the Try is rethrown with
    ''' the function name in front of the message, so the caller gets an exception rather than
    ''' False.
    ''' </summary>
    Function 基FD024F1続17(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim MODEL As OdbcDataReader = Nothing
        Dim SSQL As String = ""
        Dim wRECEPB As String = ""
        Dim file_flg As Boolean = False

        SSQL = "select "
        SSQL = SSQL & " tb1.年度 As tb1_年度"
        SSQL = SSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SSQL = SSQL & ",tb1.保険者番号 As tb1_保険者番号"
        SSQL = SSQL & ",tb1.H063I As tb1_H063I"
        SSQL = SSQL & ",tb1.H064I As tb1_H064I"
        SSQL = SSQL & ",tb1.H065I As tb1_H065I"
        SSQL = SSQL & ",tb1.H066I As tb1_H066I"
        SSQL = SSQL & ",tb2.H077I As tb2_H077I"
        SSQL = SSQL & ",tb2.H078I As tb2_H078I"
        SSQL = SSQL & ",tb2.H079I As tb2_H079I"
        SSQL = SSQL & ",tb2.H080I As tb2_H080I"
        SSQL = SSQL & " from 様式24HF012N As tb1 "
        ' The inner join keeps only rows that have a match in 様式24HF013N on year, prefecture and
        ' insurer number.
        SSQL = SSQL & " inner join 様式24HF013N As tb2 On tb1.年度 = tb2.年度 And tb1.都道府県番号 = tb2.都道府県番号 And tb1.保険者番号 = tb2.保険者番号"
        ' The year is quoted, with apostrophes doubled. Prefecture and insurer pass through Val,
        ' so they enter the SQL as numbers, and non-numeric text becomes 0.
        SSQL = SSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SSQL = SSQL & " ORDER BY tb1.年度 ASC , tb1.都道府県番号 ASC , tb1.保険者番号 ASC "

        基FD024F1続17 = False

        Dim cEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file opens in append mode, so output from earlier calls stays. Because it opens
        ' before the Try, a failure here propagates without the function-name prefix and skips the
        ' Finally.
        Dim objFile As New System.IO.StreamWriter(pPATH, True, cEnc)
        file_flg = True

        Try
            '件数クリア
            OUTCNT = 0

            MODEL = DBC.ExecuteSql2(SSQL)
            If MODEL.HasRows Then
                Do Until Not MODEL.Read
                    ' The year column is converted to a Date so its year can be formatted for the
                    ' key.
                    Dim ws_年度 As Date = MODEL("tb1_年度")
                    Dim wﾈﾝﾄﾞ As String = MODEL("tb1_年度")
                    Dim wTODOUFUKEN As String = MODEL("tb1_都道府県番号")
                    ' Looks up OLDHCD in 保険者マスタ for this row's insurer number. An empty result or
                    ' "0" means no old code, and the row's own insurer number is used instead.
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MODEL("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    ' Val then "000" pads to three digits. An old code "7" gives "007", and no old
                    ' code with insurer 123 gives "123".
                    Dim wHH As String = (Val(If(wHCD <> "", wHCD, MODEL("tb1_保険者番号")))).ToString("000")

                    wRECEPB = ""
                    ' For example, year 2023, prefecture 1 and insurer code "007" give the key
                    ' "4F5292301007", written with its surrounding double quotes.
                    wRECEPB = wRECEPB & """" & "4F529" & ws_年度.ToString("yyyy").Substring(2, 2) & (Val(MODEL("tb1_都道府県番号"))).ToString("00") & wHH & """"
                    ' Three fixed zero fields sit between the key and the data columns.
                    wRECEPB = wRECEPB & "," & 0
                    wRECEPB = wRECEPB & "," & 0
                    wRECEPB = wRECEPB & "," & 0
                    wRECEPB = wRECEPB & "," & MODEL("tb1_H063I")
                    wRECEPB = wRECEPB & "," & MODEL("tb1_H064I")
                    wRECEPB = wRECEPB & "," & MODEL("tb1_H065I")
                    wRECEPB = wRECEPB & "," & MODEL("tb1_H066I")
                    wRECEPB = wRECEPB & "," & MODEL("tb2_H077I")
                    wRECEPB = wRECEPB & "," & MODEL("tb2_H078I")
                    wRECEPB = wRECEPB & "," & MODEL("tb2_H079I")
                    wRECEPB = wRECEPB & "," & MODEL("tb2_H080I")
                    objFile.WriteLine(CNM_CUT(wRECEPB))

                    OUTCNT = OUTCNT + 1

                Loop
            End If
            objFile.Close()
            file_flg = False

        Catch ex As Exception
            Throw New Exception("基FD024F1続17 " & ex.Message, ex)
        Finally
            ' Closes the file only if the normal Close above was not reached, so the writer is
            ' never closed twice.
            If file_flg = True Then
                objFile.Close()
            End If
            ' Runs on failure too. Rows already written before an exception are still added to
            ' CHKCNT. When none were written and the file is empty, it is deleted; content from
            ' earlier calls is kept.
            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso (New System.IO.FileInfo(pPATH)).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If MODEL IsNot Nothing Then
                MODEL.Dispose()
            End If
        End Try

        基FD024F1続17 = True

    End Function

    ''' <summary>
    ''' Works like 基FD024F1続17 but reads only 様式24HF013N, with no join. It uses the key prefix 4F530
    ''' and writes the four columns H113I to H116I.
    ''' </summary>
    Function 基FD024F1続18(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim MODEL As OdbcDataReader = Nothing
        Dim SSQL As String = ""
        Dim wRECEPB As String = ""
        Dim file_flg As Boolean = False

        SSQL = "select "
        SSQL = SSQL & " tb1.年度 As tb1_年度"
        SSQL = SSQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SSQL = SSQL & ",tb1.保険者番号 As tb1_保険者番号"
        SSQL = SSQL & ",tb1.H113I As tb1_H113I"
        SSQL = SSQL & ",tb1.H114I As tb1_H114I"
        SSQL = SSQL & ",tb1.H115I As tb1_H115I"
        SSQL = SSQL & ",tb1.H116I As tb1_H116I"
        SSQL = SSQL & " from 様式24HF013N As tb1 "
        SSQL = SSQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SSQL = SSQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD024F1続18 = False

        Dim cEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim objFile As New System.IO.StreamWriter(pPATH, True, cEnc)
        file_flg = True

        Try
            '件数クリア
            OUTCNT = 0

            MODEL = DBC.ExecuteSql2(SSQL)
            If MODEL.HasRows Then
                Do Until Not MODEL.Read
                    Dim ws_年度 As Date = MODEL("tb1_年度")
                    Dim wﾈﾝﾄﾞ As String = MODEL("tb1_年度")
                    Dim wTODOUFUKEN As String = MODEL("tb1_都道府県番号")
                    Dim wHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MODEL("tb1_保険者番号"))
                    If wHCD = "0" Then
                        wHCD = ""
                    End If
                    Dim wHH As String = (Val(If(wHCD <> "", wHCD, MODEL("tb1_保険者番号")))).ToString("000")

                    wRECEPB = ""
                    ' Same key layout as 基FD024F1続17 with prefix 4F530. The year is the last two
                    ' digits of the Date's year, the prefecture is two digits and the insurer is
                    ' three.
                    wRECEPB = wRECEPB & """" & "4F530" & ws_年度.ToString("yyyy").Substring(2, 2) & (Val(MODEL("tb1_都道府県番号"))).ToString("00") & wHH & """"
                    wRECEPB = wRECEPB & "," & 0
                    wRECEPB = wRECEPB & "," & 0
                    wRECEPB = wRECEPB & "," & 0
                    wRECEPB = wRECEPB & "," & MODEL("tb1_H113I")
                    wRECEPB = wRECEPB & "," & MODEL("tb1_H114I")
                    wRECEPB = wRECEPB & "," & MODEL("tb1_H115I")
                    wRECEPB = wRECEPB & "," & MODEL("tb1_H116I")
                    objFile.WriteLine(CNM_CUT(wRECEPB))

                    OUTCNT = OUTCNT + 1

                Loop
            End If
            objFile.Close()
            file_flg = False

        Catch ex As Exception
            Throw New Exception("基FD024F1続18 " & ex.Message, ex)
        Finally
            If file_flg = True Then
                objFile.Close()
            End If
            ' Same rule as 基FD024F1続17. The file is deleted only when this call wrote nothing and
            ' the file has no bytes; otherwise this call's row count is added to CHKCNT, even on
            ' failure.
            If OUTCNT = 0 AndAlso System.IO.File.Exists(pPATH) AndAlso (New System.IO.FileInfo(pPATH)).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If

            If MODEL IsNot Nothing Then
                MODEL.Dispose()
            End If
        End Try

        基FD024F1続18 = True

    End Function

End Class
