' Exports insurer-level figures to comma-separated text files, with one method per record variant.
' Each method takes a year, a prefecture number and an insurer number, plus a column-set index and
' a row number. Every method builds a SELECT whose column names end in the two-digit index, runs
' it through DBC.ExecuteSql2, and appends one line per returned row to pPATH in code page 932.
' Each line starts with a quoted key made from the row number, the year's last two digits, the
' prefecture and an insurer code that prefers OLDHCD from 保険者マスタ. The methods share the class
' fields OUTCNT, which is reset on every call, and CHKCNT, which accumulates lines across calls; a
' call that writes nothing to a file that is still empty deletes that file.
Option Explicit On

Partial Public Class FPDCLASSck


    ''' <summary>
    ''' Writes the 様式21HF4 variant as twelve fields per line: the key, then H010 as quoted text,
    ''' then H091 through H100 unquoted. pINDX picks the column set, so pINDX = 3 reads H01003,
    ''' H09103 and so on. A value above 99 gives three digits, so 100 reads H010100. The method
    ''' returns True after a normal run and throws on failure.
    ''' </summary>
    Public Function 基FD021F401(ByVal pPATH As String, pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim READER As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wk As String = ""
        Dim bErrFlag As Boolean = False

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H010" & pINDX.ToString("00") & " As tb1_H010"
        SQL = SQL & ",tb1.H091" & pINDX.ToString("00") & " As tb1_H091"
        SQL = SQL & ",tb1.H092" & pINDX.ToString("00") & " As tb1_H092"
        SQL = SQL & ",tb1.H093" & pINDX.ToString("00") & " As tb1_H093"
        SQL = SQL & ",tb1.H094" & pINDX.ToString("00") & " As tb1_H094"
        SQL = SQL & ",tb1.H095" & pINDX.ToString("00") & " As tb1_H095"
        SQL = SQL & ",tb1.H096" & pINDX.ToString("00") & " As tb1_H096"
        SQL = SQL & ",tb1.H097" & pINDX.ToString("00") & " As tb1_H097"
        SQL = SQL & ",tb1.H098" & pINDX.ToString("00") & " As tb1_H098"
        SQL = SQL & ",tb1.H099" & pINDX.ToString("00") & " As tb1_H099"
        SQL = SQL & ",tb1.H100" & pINDX.ToString("00") & " As tb1_H100"
        SQL = SQL & " from 様式21HF4 As tb1 "
        ' 年度 is compared as a quoted string with its single quotes doubled. The two numbers go
        ' through Val instead, so "013" matches 13 and a non-numeric value becomes 0.
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        ' The WHERE clause fixes all three keys, so this ordering only matters among rows that
        ' share the same year, prefecture and insurer.
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F401 = False

        ' The file is opened in append mode before the Try, so anything already in pPATH is kept.
        ' An error while opening it propagates unwrapped, and the Finally cleanup does not run.
        Dim writer As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        ' Stays True until the writer is closed normally, which tells the Finally block whether it
        ' must still close the writer after an exception.
        bErrFlag = True

        Try
            ' OUTCNT is a class field shared by every export method here. Resetting it at the
            ' start of the Try makes the count and the empty-file check below reflect this call
            ' only.
            OUTCNT = 0


            ' If this call throws, READER stays Nothing, which the Dispose guard in Finally relies
            ' on.
            READER = DBC.ExecuteSql2(SQL)


            If READER.HasRows Then

                Do Until Not READER.Read
                    '１行目
                    Dim dtt As Date = CDate(READER("tb1_年度"))
                    wk = CStr(READER("tb1_年度"))
                    wk = CStr(READER("tb1_都道府県番号"))
                    ' The row's insurer number becomes the HCD condition for Refer against OLDHCD
                    ' in 保険者マスタ. A result of "0" is treated the same as no old code.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & READER("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    ' A non-empty OLDHCD wins over the row's insurer number, and Val then pads the
                    ' result to at least three digits. OLDHCD "12" gives "012", insurer 7 with no
                    ' OLDHCD gives "007", and 1234 stays "1234".
                    Dim w保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, READER("tb1_保険者番号")))).ToString("000")
                    ' The row number becomes two digits; for example, 5 gives "05".
                    Dim YYY As String = p行.ToString("00")

                    wk = ""
                    ' The key is "1F4", the row number, the last two digits of the year from the
                    ' date in 年度, the two-digit prefecture and the insurer code, all inside double
                    ' quotes. With p行 = 5, a 2023 date, prefecture 13 and insurer 7, the key is
                    ' "1F4052313007".
                    wk = wk & Chr(34) & "1F4" & YYY & dtt.ToString("yyyy").Substring(2, 2) & Val(READER("tb1_都道府県番号")).ToString("00") & w保険者番号 & Chr(34)
                    ' H010 is the only field that is quoted. Embedded double quotes are doubled,
                    ' so a"b is written as "a""b" and a comma inside the value does not split the
                    ' field.
                    wk = wk & ",""" & READER("tb1_H010").ToString().Replace("""", """""") & """"
                    ' The numeric columns are appended as they come, without quoting.
                    wk = wk & "," & READER("tb1_H091")
                    wk = wk & "," & READER("tb1_H092")
                    wk = wk & "," & READER("tb1_H093")
                    wk = wk & "," & READER("tb1_H094")
                    wk = wk & "," & READER("tb1_H095")
                    wk = wk & "," & READER("tb1_H096")
                    wk = wk & "," & READER("tb1_H097")
                    wk = wk & "," & READER("tb1_H098")
                    wk = wk & "," & READER("tb1_H099")
                    wk = wk & "," & READER("tb1_H100")
                    writer.WriteLine(CNM_CUT(wk))


                    ' The Finally block uses this count to choose between deleting the file and
                    ' adding to CHKCNT.
                    OUTCNT += 1
                Loop


            End If
            ' Closing here flushes the buffered lines before the Finally block checks the file's
            ' length.
            writer.Close()
            bErrFlag = False

            ' Leaving the Try through GoTo still runs Finally first; only then does SKIP set the
            ' result to True.
            GoTo SKIP
        Catch ex As Exception
            ' Adds the method name in front of the message and keeps the original as the inner
            ' exception. Finally still runs before the exception propagates and SKIP is not
            ' reached, so the caller sees the exception rather than a False result.
            Throw New Exception("基FD021F401 " & ex.Message, ex)
        Finally

            ' True only when an exception left the writer open.
            If bErrFlag = True Then

                writer.Close()
            End If
            ' Zero rows here removes the file only while it is empty, keeping anything appended earlier.
            ' This runs after the writer is closed on both paths, so the file is no longer held
            ' open when deleted.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' Reached when lines were written or the file already held earlier output. On the
                ' exception path it still adds any lines written before the failure.
                CHKCNT = CHKCNT + OUTCNT
            End If
            If READER IsNot Nothing Then READER.Dispose()
        End Try

SKIP:
        基FD021F401 = True
    End Function

    ''' <summary>
    ''' Writes the 様式21HF42 variant as ten fields per line: the key, then three groups of three
    ''' fields. In each group the first two fields are the literal 0 and the third is H112, H115 or
    ''' H118 in turn. With pINDX = 1 the columns read are H11201, H11501 and H11801.
    ''' </summary>
    Public Function 基FD021F402(ByVal pPATH As String, pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim READER As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wk As String = ""
        Dim bErrFlag As Boolean = False

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H112" & pINDX.ToString("00") & " As tb1_H112"
        SQL = SQL & ",tb1.H115" & pINDX.ToString("00") & " As tb1_H115"
        SQL = SQL & ",tb1.H118" & pINDX.ToString("00") & " As tb1_H118"
        SQL = SQL & " from 様式21HF42 As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F402 = False

        Dim writer As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        bErrFlag = True

        Try
            OUTCNT = 0


            READER = DBC.ExecuteSql2(SQL)


            If READER.HasRows Then

                Do Until Not READER.Read
                    '１行目
                    Dim dtt As Date = CDate(READER("tb1_年度"))
                    wk = CStr(READER("tb1_年度"))
                    wk = CStr(READER("tb1_都道府県番号"))
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & READER("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    ' Uses the same OLDHCD preference and three-digit padding as 基FD021F401.
                    Dim w保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, READER("tb1_保険者番号")))).ToString("000")
                    Dim YYY As String = p行.ToString("00")

                    wk = ""
                    wk = wk & Chr(34) & "1F4" & YYY & dtt.ToString("yyyy").Substring(2, 2) & Val(READER("tb1_都道府県番号")).ToString("00") & w保険者番号 & Chr(34)
                    ' The literal zeros pad each group so that its one source column always lands
                    ' in the group's third slot, the same layout 基FD021F403 and 基FD021F405 write.
                    wk = wk & "," & "0"
                    wk = wk & "," & "0"
                    wk = wk & "," & READER("tb1_H112")
                    wk = wk & "," & "0"
                    wk = wk & "," & "0"
                    wk = wk & "," & READER("tb1_H115")
                    wk = wk & "," & "0"
                    wk = wk & "," & "0"
                    wk = wk & "," & READER("tb1_H118")
                    writer.WriteLine(CNM_CUT(wk))


                    OUTCNT += 1
                Loop


            End If
            writer.Close()
            bErrFlag = False

            GoTo SKIP
        Catch ex As Exception
            ' Wraps the error the same way as 基FD021F401, so the method name in the message shows
            ' which variant failed.
            Throw New Exception("基FD021F402 " & ex.Message, ex)
        Finally

            If bErrFlag = True Then

                writer.Close()
            End If
            ' Because the file is appended to, a call that writes nothing after an earlier call
            ' wrote lines leaves the file in place and adds 0 to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If READER IsNot Nothing Then READER.Dispose()
        End Try

SKIP:
        基FD021F402 = True
    End Function

    ''' <summary>
    ''' Uses the same ten-field layout as 基FD021F402 but reads H172, H175 and H178 from 様式21HF43,
    ''' the only method here that uses that table.
    ''' </summary>
    Public Function 基FD021F403(ByVal pPATH As String, pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim READER As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wk As String = ""
        Dim bErrFlag As Boolean = False

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H172" & pINDX.ToString("00") & " As tb1_H172"
        SQL = SQL & ",tb1.H175" & pINDX.ToString("00") & " As tb1_H175"
        SQL = SQL & ",tb1.H178" & pINDX.ToString("00") & " As tb1_H178"
        SQL = SQL & " from 様式21HF43 As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F403 = False

        ' When callers pass the same pPATH to several methods, each call appends after the
        ' previous one, so the lines build up in call order.
        Dim writer As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        bErrFlag = True

        Try
            OUTCNT = 0


            READER = DBC.ExecuteSql2(SQL)


            If READER.HasRows Then

                Do Until Not READER.Read
                    '１行目
                    Dim dtt As Date = CDate(READER("tb1_年度"))
                    wk = CStr(READER("tb1_年度"))
                    wk = CStr(READER("tb1_都道府県番号"))
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & READER("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim w保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, READER("tb1_保険者番号")))).ToString("000")
                    Dim YYY As String = p行.ToString("00")

                    wk = ""
                    ' The key prefix is "1F4" here as well, so lines from different methods differ
                    ' only in the row number and the other key parts.
                    wk = wk & Chr(34) & "1F4" & YYY & dtt.ToString("yyyy").Substring(2, 2) & Val(READER("tb1_都道府県番号")).ToString("00") & w保険者番号 & Chr(34)
                    wk = wk & "," & "0"
                    wk = wk & "," & "0"
                    wk = wk & "," & READER("tb1_H172")
                    wk = wk & "," & "0"
                    wk = wk & "," & "0"
                    wk = wk & "," & READER("tb1_H175")
                    wk = wk & "," & "0"
                    wk = wk & "," & "0"
                    wk = wk & "," & READER("tb1_H178")
                    writer.WriteLine(CNM_CUT(wk))


                    ' Counting happens after WriteLine, so a row whose conversion or write throws
                    ' is not counted.
                    OUTCNT += 1
                Loop


            End If
            writer.Close()
            bErrFlag = False

            GoTo SKIP
        Catch ex As Exception
            Throw New Exception("基FD021F403 " & ex.Message, ex)
        Finally

            If bErrFlag = True Then

                writer.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If READER IsNot Nothing Then READER.Dispose()
        End Try

SKIP:
        基FD021F403 = True
    End Function

    ''' <summary>
    ''' Reads ten consecutive columns, H131 to H140, from 様式21HF42 and writes twelve fields: the
    ''' key, a literal 0, then the ten values. That matches the field count of 基FD021F401, with 0
    ''' where that method writes the quoted H010 text.
    ''' </summary>
    Public Function 基FD021F404(ByVal pPATH As String, pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim READER As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wk As String = ""
        Dim bErrFlag As Boolean = False

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H131" & pINDX.ToString("00") & " As tb1_H131"
        SQL = SQL & ",tb1.H132" & pINDX.ToString("00") & " As tb1_H132"
        SQL = SQL & ",tb1.H133" & pINDX.ToString("00") & " As tb1_H133"
        SQL = SQL & ",tb1.H134" & pINDX.ToString("00") & " As tb1_H134"
        SQL = SQL & ",tb1.H135" & pINDX.ToString("00") & " As tb1_H135"
        SQL = SQL & ",tb1.H136" & pINDX.ToString("00") & " As tb1_H136"
        SQL = SQL & ",tb1.H137" & pINDX.ToString("00") & " As tb1_H137"
        SQL = SQL & ",tb1.H138" & pINDX.ToString("00") & " As tb1_H138"
        SQL = SQL & ",tb1.H139" & pINDX.ToString("00") & " As tb1_H139"
        SQL = SQL & ",tb1.H140" & pINDX.ToString("00") & " As tb1_H140"
        SQL = SQL & " from 様式21HF42 As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F404 = False

        Dim writer As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        bErrFlag = True

        Try
            OUTCNT = 0


            READER = DBC.ExecuteSql2(SQL)


            If READER.HasRows Then

                Do Until Not READER.Read
                    '１行目
                    Dim dtt As Date = CDate(READER("tb1_年度"))
                    wk = CStr(READER("tb1_年度"))
                    wk = CStr(READER("tb1_都道府県番号"))
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & READER("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim w保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, READER("tb1_保険者番号")))).ToString("000")
                    Dim YYY As String = p行.ToString("00")

                    wk = ""
                    wk = wk & Chr(34) & "1F4" & YYY & dtt.ToString("yyyy").Substring(2, 2) & Val(READER("tb1_都道府県番号")).ToString("00") & w保険者番号 & Chr(34)
                    ' This literal 0 fills the slot that holds quoted text in 基FD021F401.
                    wk = wk & "," & "0"
                    wk = wk & "," & READER("tb1_H131")
                    wk = wk & "," & READER("tb1_H132")
                    wk = wk & "," & READER("tb1_H133")
                    wk = wk & "," & READER("tb1_H134")
                    wk = wk & "," & READER("tb1_H135")
                    wk = wk & "," & READER("tb1_H136")
                    wk = wk & "," & READER("tb1_H137")
                    wk = wk & "," & READER("tb1_H138")
                    wk = wk & "," & READER("tb1_H139")
                    wk = wk & "," & READER("tb1_H140")
                    writer.WriteLine(CNM_CUT(wk))


                    OUTCNT += 1
                Loop


            End If
            writer.Close()
            bErrFlag = False

            GoTo SKIP
        Catch ex As Exception
            Throw New Exception("基FD021F404 " & ex.Message, ex)
        Finally

            If bErrFlag = True Then

                writer.Close()
            End If
            ' OUTCNT counts only from this call's reset, so lines written by earlier calls do not
            ' prevent deletion. The file's length still does.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If READER IsNot Nothing Then READER.Dispose()
        End Try

SKIP:
        基FD021F404 = True
    End Function

    ''' <summary>
    ''' Uses the same ten-field layout and the same 様式21HF42 table as 基FD021F402, with H152, H155
    ''' and H158 as the columns that are not zero.
    ''' </summary>
    Public Function 基FD021F405(ByVal pPATH As String, pINDX As Integer, ByVal p行 As Integer, ByVal pﾈﾝﾄﾞ As String, ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim READER As System.Data.Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim wk As String = ""
        Dim bErrFlag As Boolean = False

        SQL = "select "
        SQL = SQL & " tb1.年度 As tb1_年度"
        SQL = SQL & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL = SQL & ",tb1.保険者番号 As tb1_保険者番号"
        SQL = SQL & ",tb1.H152" & pINDX.ToString("00") & " As tb1_H152"
        SQL = SQL & ",tb1.H155" & pINDX.ToString("00") & " As tb1_H155"
        SQL = SQL & ",tb1.H158" & pINDX.ToString("00") & " As tb1_H158"
        SQL = SQL & " from 様式21HF42 As tb1 "
        SQL = SQL & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ).ToString() & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ).ToString()
        SQL = SQL & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD021F405 = False

        Dim writer As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))

        bErrFlag = True

        Try
            OUTCNT = 0


            READER = DBC.ExecuteSql2(SQL)


            If READER.HasRows Then

                Do Until Not READER.Read
                    '１行目
                    Dim dtt As Date = CDate(READER("tb1_年度"))
                    wk = CStr(READER("tb1_年度"))
                    wk = CStr(READER("tb1_都道府県番号"))
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & READER("tb1_保険者番号"))
                    If wOLDHCD = "0" Then
                        wOLDHCD = ""
                    End If
                    Dim w保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, READER("tb1_保険者番号")))).ToString("000")
                    Dim YYY As String = p行.ToString("00")

                    wk = ""
                    wk = wk & Chr(34) & "1F4" & YYY & dtt.ToString("yyyy").Substring(2, 2) & Val(READER("tb1_都道府県番号")).ToString("00") & w保険者番号 & Chr(34)
                    wk = wk & "," & "0"
                    wk = wk & "," & "0"
                    wk = wk & "," & READER("tb1_H152")
                    wk = wk & "," & "0"
                    wk = wk & "," & "0"
                    wk = wk & "," & READER("tb1_H155")
                    wk = wk & "," & "0"
                    wk = wk & "," & "0"
                    wk = wk & "," & READER("tb1_H158")
                    ' Every field after the key is plain numeric text here, so only the key
                    ' carries quotes.
                    writer.WriteLine(CNM_CUT(wk))


                    OUTCNT += 1
                Loop


            End If
            writer.Close()
            bErrFlag = False

            GoTo SKIP
        Catch ex As Exception
            Throw New Exception("基FD021F405 " & ex.Message, ex)
        Finally

            If bErrFlag = True Then

                ' Closing before the length check lets a file left empty by a failed call be
                ' detected and removed.
                writer.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) = True AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' CHKCNT is never reset in these methods, so it keeps growing across every call
                ' until code elsewhere clears it.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' Disposed last, after the file decision, and only if the query was reached.
            If READER IsNot Nothing Then READER.Dispose()
        End Try

SKIP:
        基FD021F405 = True
    End Function


End Class
