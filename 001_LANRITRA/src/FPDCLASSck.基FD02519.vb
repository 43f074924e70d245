' Exports rows of the 様式24H table as comma-separated lines, with one method for each record code
' from 02519 to 02524. Each method appends to the text file at pPATH using code page 932 (Japanese
' Shift JIS). Every method follows the same path: build a SELECT for one year, prefecture and
' insurer, open the file, run the query through DBC.ExecuteSql2, and write one line per row. Each
' line starts with a quoted key made of the record code, a two-digit year, a two-digit prefecture
' and a three-digit insurer number, followed by six numeric fields. OUTCNT is reset at each call
' and holds that call's line count, which is added to the running total CHKCNT unless the empty
' file is removed.
Partial Public Class FPDCLASSck

#Region "FD02519ファイル"
    ''' <summary>
    ''' Returns True once every matching row is written. A failure inside the Try is rethrown with
    ''' the method name added, so the False assigned below never reaches a caller. The six fields
    ''' are three zeros followed by H164, H165 and H166.
    ''' </summary>
    Public Function 基FD02519(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SelectSql As String = ""
        Dim pfd02519 As String = ""
        Dim bFlag As Boolean = False
        ''================================ SELECT SQL 発行
        SelectSql = "select "
        ' Each column is aliased with a tb1_ prefix, and the loop below reads the values by these
        ' aliases.
        SelectSql += " tb1.年度 As tb1_年度"
        SelectSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        SelectSql += ",tb1.保険者番号 As tb1_保険者番号"
        SelectSql += ",tb1.H164 As tb1_H164"
        SelectSql += ",tb1.H165 As tb1_H165"
        SelectSql += ",tb1.H166 As tb1_H166"
        SelectSql += " from 様式24H As tb1 "
        ' The year is compared as quoted text with apostrophes doubled. Prefecture and insurer go
        ' through Val, so "13" becomes 13, "12ab" becomes 12, and non-numeric text becomes 0. All
        ' three keys are fixed here, so the ORDER BY only orders rows that share the same key.
        SelectSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SelectSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02519 = False
        ' The writer is opened before the Try, so an error opening pPATH propagates without the
        ' method-name prefix, and the Finally block does not run. Append mode creates the file
        ' when it is missing and otherwise writes after its existing content.
        Dim sW As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sW = New System.IO.StreamWriter(pPATH, True, enc)
        ' bFlag marks the writer as still open. It is cleared right after the normal Close, so
        ' Finally closes the writer only when an exception left the loop.
        bFlag = True

        Try
            ' Reset here so that the empty-file check and the CHKCNT addition in Finally see only
            ' this call's lines.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SelectSql)
            ' With no matching rows nothing is written and OUTCNT stays 0, so Finally may delete
            ' the file.
            If RS.HasRows = True Then
                Do While RS.Read
                    ' The year column is converted to Date, and only its year part feeds the key.
                    Dim w年度 As Date = RS("tb1_年度")
                    Dim w年度s As String = RS("tb1_年度")
                    Dim w対象月度 As String = RS("tb1_都道府県番号")


                    ' The row's insurer number is looked up in 保険者マスタ, and the OLDHCD value that
                    ' Refer returns is used. A result of "0" is cleared so that the row's own
                    ' insurer number is used instead.
                    Dim w保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If w保険者番号 = "0" Then
                        w保険者番号 = ""
                    End If
                    ' Whichever number is chosen goes through Val and is padded to three digits.
                    ' OLDHCD "45" gives "045", and with OLDHCD "0" and a row insurer number of 7
                    ' the result is "007". Values above 999 keep all their digits, which makes the
                    ' key longer.
                    Dim w保険者 As String = Val(CStr(If(w保険者番号 <> "", w保険者番号, RS("tb1_保険者番号")))).ToString("000")

                    pfd02519 = ""
                    ' For year 2023, prefecture 7 and insurer "045", the last two digits of the
                    ' four-digit year give "23" and the prefecture gives "07". The key field is
                    ' therefore "025192307045", wrapped in double quotes.
                    pfd02519 &= """02519" & w年度.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & w保険者 & """"

                    ' For this record code these three positions are always 0, and the three row
                    ' values follow them.
                    pfd02519 &= "," & 0
                    pfd02519 &= "," & 0
                    pfd02519 &= "," & 0

                    pfd02519 &= "," & RS("tb1_H164")
                    pfd02519 &= "," & RS("tb1_H165")
                    pfd02519 &= "," & RS("tb1_H166")

                    ' The line is passed through CNM_CUT before it is written. OUTCNT counts only
                    ' lines actually written.
                    sW.WriteLine(CNM_CUT(pfd02519))
                    OUTCNT += 1
                Loop

            End If
            ' Closing here flushes the buffered lines before Finally checks the file length, so a
            ' file that received lines is not measured as empty.
            sW.Close()
            bFlag = False

        Catch ex As Exception
            ' The caught exception is kept as InnerException, and the prefix shows which record
            ' code failed.
            Throw New Exception("基FD02519 " & ex.Message, ex)
        Finally
            ' bFlag is still True only when an exception escaped the loop. The writer is then
            ' still open and is closed before the file is measured or deleted.
            If bFlag = True Then
                sW.Close()
            End If
            ' File.Delete removes the whole file, not just this call's output. Because the writer
            ' appends, the file is deleted only while it is still empty, so lines that earlier calls
            ' wrote to the same pPATH are kept. When rows were written, the count is added to CHKCNT
            ' instead.
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' RS is still Nothing when ExecuteSql2 threw, which is why it is checked before
            ' Dispose.
            If RS IsNot Nothing Then
                RS.Dispose()
            End If
        End Try
        基FD02519 = True

    End Function
#End Region

#Region "FD02520ファイル"
    ''' <summary>
    ''' Same flow as 基FD02519 with record code 02520. The output is three zeros followed by H224,
    ''' H225 and H226.
    ''' </summary>
    Public Function 基FD02520(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SelectSql As String = ""
        Dim pfd02520 As String = ""
        Dim bFlag As Boolean = False
        ''================================ SELECT SQL 発行
        SelectSql = "select "
        SelectSql += " tb1.年度 As tb1_年度"
        SelectSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        SelectSql += ",tb1.保険者番号 As tb1_保険者番号"
        SelectSql += ",tb1.H224 As tb1_H224"
        SelectSql += ",tb1.H225 As tb1_H225"
        SelectSql += ",tb1.H226 As tb1_H226"
        SelectSql += " from 様式24H As tb1 "
        SelectSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SelectSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02520 = False
        Dim sW As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' As in every method here, the file is opened in append mode, so calls for different
        ' record codes can share one pPATH and add to the same file.
        sW = New System.IO.StreamWriter(pPATH, True, enc)
        bFlag = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SelectSql)
            If RS.HasRows = True Then
                Do While RS.Read
                    Dim w年度 As Date = RS("tb1_年度")
                    Dim w年度s As String = RS("tb1_年度")
                    Dim w対象月度 As String = RS("tb1_都道府県番号")


                    Dim w保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If w保険者番号 = "0" Then
                        w保険者番号 = ""
                    End If
                    Dim w保険者 As String = Val(CStr(If(w保険者番号 <> "", w保険者番号, RS("tb1_保険者番号")))).ToString("000")

                    pfd02520 = ""
                    ' For year 2024, prefecture 13 and insurer "101", the key is "025202413101",
                    ' wrapped in double quotes.
                    pfd02520 &= """02520" & w年度.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & w保険者 & """"

                    pfd02520 &= "," & 0
                    pfd02520 &= "," & 0
                    pfd02520 &= "," & 0

                    pfd02520 &= "," & RS("tb1_H224")
                    pfd02520 &= "," & RS("tb1_H225")
                    pfd02520 &= "," & RS("tb1_H226")

                    sW.WriteLine(CNM_CUT(pfd02520))
                    OUTCNT += 1
                Loop

            End If
            ' The writer is closed before Finally so that the length check there sees the flushed
            ' data.
            sW.Close()
            bFlag = False

        Catch ex As Exception
            Throw New Exception("基FD02520 " & ex.Message, ex)
        Finally
            If bFlag = True Then
                sW.Close()
            End If
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed after the file checks. By this point the writer is closed on
            ' both the normal path and the error path.
            RS.Dispose()
        End Try
        基FD02520 = True

    End Function
#End Region

#Region "FD02521ファイル"
    ''' <summary>
    ''' Same flow with record code 02521, but only H064 and H066 are selected. The output is three
    ''' zeros, then H064, a constant 0, then H066.
    ''' </summary>
    Public Function 基FD02521(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SelectSql As String = ""
        Dim pfd02521 As String = ""
        Dim bFlag As Boolean = False
        ''================================ SELECT SQL 発行
        SelectSql = "select "
        SelectSql += " tb1.年度 As tb1_年度"
        SelectSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        SelectSql += ",tb1.保険者番号 As tb1_保険者番号"
        SelectSql += ",tb1.H064 As tb1_H064"
        SelectSql += ",tb1.H066 As tb1_H066"
        SelectSql += " from 様式24H As tb1 "
        SelectSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SelectSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02521 = False
        Dim sW As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sW = New System.IO.StreamWriter(pPATH, True, enc)
        bFlag = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SelectSql)
            If RS.HasRows = True Then
                Do While RS.Read
                    Dim w年度 As Date = RS("tb1_年度")
                    Dim w年度s As String = RS("tb1_年度")
                    Dim w対象月度 As String = RS("tb1_都道府県番号")


                    Dim w保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If w保険者番号 = "0" Then
                        w保険者番号 = ""
                    End If
                    Dim w保険者 As String = Val(CStr(If(w保険者番号 <> "", w保険者番号, RS("tb1_保険者番号")))).ToString("000")

                    pfd02521 = ""
                    pfd02521 &= """02521" & w年度.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & w保険者 & """"

                    pfd02521 &= "," & 0
                    pfd02521 &= "," & 0
                    pfd02521 &= "," & 0

                    pfd02521 &= "," & RS("tb1_H064")
                    ' H065 is not selected, so this fifth value position is written as a constant
                    ' 0.
                    pfd02521 &= "," & 0
                    pfd02521 &= "," & RS("tb1_H066")

                    sW.WriteLine(CNM_CUT(pfd02521))
                    OUTCNT += 1
                Loop

            End If
            sW.Close()
            bFlag = False

        Catch ex As Exception
            Throw New Exception("基FD02521 " & ex.Message, ex)
        Finally
            If bFlag = True Then
                sW.Close()
            End If
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            RS.Dispose()
        End Try
        基FD02521 = True

    End Function
#End Region
#Region "FD02522ファイル"
    ''' <summary>
    ''' Record code 02522 is the only one here with no leading zero fields. It selects six columns
    ''' and writes all six from the row.
    ''' </summary>
    Public Function 基FD02522(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SelectSql As String = ""
        Dim pfd02522 As String = ""
        Dim bFlag As Boolean = False
        ''================================ SELECT SQL 発行
        SelectSql = "select "
        SelectSql += " tb1.年度 As tb1_年度"
        SelectSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        SelectSql += ",tb1.保険者番号 As tb1_保険者番号"
        SelectSql += ",tb1.H237 As tb1_H237"
        SelectSql += ",tb1.H238 As tb1_H238"
        SelectSql += ",tb1.H239 As tb1_H239"

        SelectSql += ",tb1.H234 As tb1_H234"
        SelectSql += ",tb1.H235 As tb1_H235"
        SelectSql += ",tb1.H236 As tb1_H236"

        SelectSql += " from 様式24H As tb1 "
        SelectSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SelectSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02522 = False
        Dim sW As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sW = New System.IO.StreamWriter(pPATH, True, enc)
        bFlag = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SelectSql)
            If RS.HasRows = True Then
                Do While RS.Read
                    Dim w年度 As Date = RS("tb1_年度")
                    Dim w年度s As String = RS("tb1_年度")
                    Dim w対象月度 As String = RS("tb1_都道府県番号")


                    Dim w保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If w保険者番号 = "0" Then
                        w保険者番号 = ""
                    End If
                    Dim w保険者 As String = Val(CStr(If(w保険者番号 <> "", w保険者番号, RS("tb1_保険者番号")))).ToString("000")

                    pfd02522 = ""
                    pfd02522 &= """02522" & w年度.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & w保険者 & """"

                    ' H237 to H239 are written before H234 to H236, so the output order does not
                    ' follow the column numbering. Reordering these lines shifts every field that
                    ' follows the key.
                    pfd02522 &= "," & RS("tb1_H237")
                    pfd02522 &= "," & RS("tb1_H238")
                    pfd02522 &= "," & RS("tb1_H239")

                    pfd02522 &= "," & RS("tb1_H234")
                    pfd02522 &= "," & RS("tb1_H235")
                    pfd02522 &= "," & RS("tb1_H236")


                    sW.WriteLine(CNM_CUT(pfd02522))
                    OUTCNT += 1
                Loop

            End If
            sW.Close()
            bFlag = False

        Catch ex As Exception
            Throw New Exception("基FD02522 " & ex.Message, ex)
        Finally
            If bFlag = True Then
                sW.Close()
            End If
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            RS.Dispose()
        End Try
        基FD02522 = True

    End Function
#End Region
#Region "FD02523ファイル"
    ''' <summary>
    ''' Same flow with record code 02523. The output is three zeros followed by H244, H245 and H246.
    ''' </summary>
    Public Function 基FD02523(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SelectSql As String = ""
        Dim pfd02523 As String = ""
        Dim bFlag As Boolean = False
        ''================================ SELECT SQL 発行
        SelectSql = "select "
        SelectSql += " tb1.年度 As tb1_年度"
        SelectSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        SelectSql += ",tb1.保険者番号 As tb1_保険者番号"
        SelectSql += ",tb1.H244 As tb1_H244"
        SelectSql += ",tb1.H245 As tb1_H245"
        SelectSql += ",tb1.H246 As tb1_H246"
        SelectSql += " from 様式24H As tb1 "
        SelectSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SelectSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02523 = False
        Dim sW As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sW = New System.IO.StreamWriter(pPATH, True, enc)
        bFlag = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SelectSql)
            If RS.HasRows = True Then
                Do While RS.Read
                    Dim w年度 As Date = RS("tb1_年度")
                    Dim w年度s As String = RS("tb1_年度")
                    Dim w対象月度 As String = RS("tb1_都道府県番号")


                    Dim w保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If w保険者番号 = "0" Then
                        w保険者番号 = ""
                    End If
                    Dim w保険者 As String = Val(CStr(If(w保険者番号 <> "", w保険者番号, RS("tb1_保険者番号")))).ToString("000")

                    pfd02523 = ""
                    ' The key has the same layout as in the other methods, with "02523" in front
                    ' of the two-digit year, two-digit prefecture and three-digit insurer number.
                    pfd02523 &= """02523" & w年度.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & w保険者 & """"

                    pfd02523 &= "," & 0
                    pfd02523 &= "," & 0
                    pfd02523 &= "," & 0


                    pfd02523 &= "," & RS("tb1_H244")
                    pfd02523 &= "," & RS("tb1_H245")
                    pfd02523 &= "," & RS("tb1_H246")


                    sW.WriteLine(CNM_CUT(pfd02523))
                    OUTCNT += 1
                Loop

            End If
            sW.Close()
            bFlag = False

        Catch ex As Exception
            Throw New Exception("基FD02523 " & ex.Message, ex)
        Finally
            If bFlag = True Then
                sW.Close()
            End If
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            RS.Dispose()
        End Try
        基FD02523 = True

    End Function
#End Region

#Region "FD02524ファイル"
    ''' <summary>
    ''' Same flow with record code 02524. The output is three zeros followed by H254, H255 and H256.
    ''' </summary>
    Public Function 基FD02524(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SelectSql As String = ""
        Dim pfd02524 As String = ""
        Dim bFlag As Boolean = False
        ''================================ SELECT SQL 発行
        SelectSql = "select "
        SelectSql += " tb1.年度 As tb1_年度"
        SelectSql += ",tb1.都道府県番号 As tb1_都道府県番号"
        SelectSql += ",tb1.保険者番号 As tb1_保険者番号"
        SelectSql += ",tb1.H254 As tb1_H254"
        SelectSql += ",tb1.H255 As tb1_H255"
        SelectSql += ",tb1.H256 As tb1_H256"
        SelectSql += " from 様式24H As tb1 "
        SelectSql += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        SelectSql += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD02524 = False
        Dim sW As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        sW = New System.IO.StreamWriter(pPATH, True, enc)
        bFlag = True

        Try
            OUTCNT = 0
            ' The query result is read forward once, and each row read produces exactly one line
            ' in the file.
            RS = DBC.ExecuteSql2(SelectSql)
            If RS.HasRows = True Then
                Do While RS.Read
                    Dim w年度 As Date = RS("tb1_年度")
                    Dim w年度s As String = RS("tb1_年度")
                    Dim w対象月度 As String = RS("tb1_都道府県番号")


                    Dim w保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If w保険者番号 = "0" Then
                        w保険者番号 = ""
                    End If
                    Dim w保険者 As String = Val(CStr(If(w保険者番号 <> "", w保険者番号, RS("tb1_保険者番号")))).ToString("000")

                    pfd02524 = ""
                    pfd02524 &= """02524" & w年度.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & w保険者 & """"

                    pfd02524 &= "," & 0
                    pfd02524 &= "," & 0
                    pfd02524 &= "," & 0

                    pfd02524 &= "," & RS("tb1_H254")
                    pfd02524 &= "," & RS("tb1_H255")
                    pfd02524 &= "," & RS("tb1_H256")

                    sW.WriteLine(CNM_CUT(pfd02524))
                    OUTCNT += 1
                Loop

            End If
            ' Closing before Finally flushes the lines so the empty-file test there sees them.
            sW.Close()
            bFlag = False

        Catch ex As Exception
            Throw New Exception("基FD02524 " & ex.Message, ex)
        Finally
            If bFlag = True Then
                sW.Close()
            End If
            If OUTCNT = 0 And IO.File.Exists(pPATH) AndAlso New IO.FileInfo(pPATH).Length = 0 Then
                IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            RS.Dispose()
        End Try
        基FD02524 = True

    End Function
#End Region

End Class
