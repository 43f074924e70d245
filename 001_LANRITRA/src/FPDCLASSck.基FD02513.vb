' Exports rows of table 様式24H as comma-separated text lines, one method per record code from 02513
' to 02518, each appending to the file at pPATH in code page 932. Every method selects the rows
' for one year, prefecture number and insurer number. It builds a quoted key from its record code,
' the two-digit year, the prefecture, and an insurer number that Refer may replace from 保険者マスタ,
' then adds six value fields, some fixed at 0. Each line passes through CNM_CUT before it is
' written. The shared counters link the calls: each method resets OUTCNT and counts its own lines,
' then adds them to CHKCNT unless it left an empty file, which it deletes instead.
Imports System.Text
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one line per matching row as key,0,0,0,H204,H205,H206. It returns True when it
    ''' completes and otherwise throws, so a caller never receives the False assigned before the
    ''' Try.
    ''' </summary>
    Public Function 基FD02513(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim CMM As String = ""
        ' LOGCHK stays True from the moment the writer opens until the normal path has closed it,
        ' so Finally closes the writer only when an exception cut that path short.
        Dim LOGCHK As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H204 As tb1_H204"
        SQL += ",tb1.H205 As tb1_H205"
        SQL += ",tb1.H206 As tb1_H206"
        SQL += " from 様式24H As tb1 "
        ' The year is quoted with its single quotes doubled. The two numbers go through Val, so
        ' "13" and "013" both give 13, and non-numeric text gives 0, which is then compared as is.
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
             & " and  " _
             & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
             & " and  " _
             & " tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        ' All three sort columns are fixed by the WHERE equalities, so the order among several
        ' matching rows is left to the database.
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD02513 = False
        ' Code page 932 is Shift_JIS, so every line written by these methods uses that byte
        ' encoding.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The file is opened for append, so earlier content stays. Because it opens before the
        ' Try, a failure here propagates unwrapped and skips the Finally cleanup and the CHKCNT
        ' update.
        Dim sw As New StreamWriter(pPATH, True, enc)
        LOGCHK = True
        Try
            ' OUTCNT is shared class state. It is reset here so that Finally judges only the lines
            ' this call wrote.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQL)
            If RS.HasRows = True Then
                Do Until Not RS.Read
                    ' The 年度 value is converted to Date by late binding. A value that cannot
                    ' convert raises an exception, which the Catch wraps with the method name.
                    Dim wﾈﾝﾄﾞ As Date = RS("tb1_年度") : Dim wﾈﾝﾄﾞ0 As String = RS("tb1_年度")
                    Dim w都道府県番号 As String = RS("tb1_都道府県番号")
                    ' Refer is asked for OLDHCD of 保険者マスタ where HCD equals this row's insurer
                    ' number. A result of "0" is cleared so that it counts as no replacement.
                    Dim tmpHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If tmpHCD = "0" Then
                        tmpHCD = ""
                    End If
                    ' A non-empty OLDHCD wins over the row's number, then Val and "000" pad to at
                    ' least three digits. OLDHCD "12" gives "012". OLDHCD "0" with row number 7
                    ' gives "007". A value of 1234 prints four digits and makes the key longer.
                    Dim w保険者番号 As String = Val(If(tmpHCD <> "", tmpHCD, RS("tb1_保険者番号"))).ToString("000")


                    Dim INS As String = ""
                    ' Key example: year 2021, prefecture 3 and insurer "045" give "02513" & "21" &
                    ' "03" & "045", written inside double quotes as "025132103045".
                    INS = INS & """" _
                            & "02513" _
                            & wﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) _
                            & Val(RS("tb1_都道府県番号")).ToString("00") _
                            & w保険者番号 & """"
                    ' Three literal zeros fill the first value positions, so this record keeps the
                    ' same six-field layout that 基FD02515 fills entirely from columns.
                    INS = INS & "," & 0
                    INS = INS & "," & 0
                    INS = INS & "," & 0

                    INS = INS & "," & RS("tb1_H204")

                    INS = INS & "," & RS("tb1_H205")

                    INS = INS & "," & RS("tb1_H206")

                    ' The file receives the return value of CNM_CUT for the whole line, key
                    ' included, not INS itself.
                    sw.WriteLine(CNM_CUT(INS))
                    OUTCNT += 1
                Loop
            End If
            ' The writer is closed on the normal path before LOGCHK drops. Exit Try still runs the
            ' Finally block before the function returns True.
            sw.Close()
            LOGCHK = False
            Exit Try

        Catch ex As Exception
            ' The message is prefixed with the method name and the original exception is kept as
            ' the inner exception. Finally still runs before the new exception leaves the method.
            Throw New Exception("基FD02513 " & ex.Message, ex)
        Finally
            ' Closing before the length check flushes buffered text, so FileInfo sees the real
            ' size and the handle is released before File.Delete.
            If LOGCHK = True Then
                sw.Close()
            End If
            ' When this call wrote no rows and the file at pPATH is empty, it is deleted.
            ' Otherwise this call's count is added to CHKCNT.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' The reader is disposed last and only if ExecuteSql2 returned one, since RS stays
            ' Nothing when the query call throws.
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD02513 = True
    End Function

    ''' <summary>
    ''' Same flow as 基FD02513 for record 02514, but the fields are key,0,0,0,H104,0,H106. The fifth
    ''' position is a literal zero, and H105 is not selected.
    ''' </summary>
    Public Function 基FD02514(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim CMM As String = ""
        Dim LOGCHK As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H104 As tb1_H104"
        SQL += ",tb1.H106 As tb1_H106"
        SQL += " from 様式24H As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
             & " and  " _
             & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
             & " and  " _
             & " tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD02514 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Each of these methods appends to pPATH, so several methods given the same path add their
        ' lines one after another.
        Dim sw As New StreamWriter(pPATH, True, enc)
        LOGCHK = True
        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQL)
            If RS.HasRows = True Then
                Do Until Not RS.Read
                    Dim wﾈﾝﾄﾞ As Date = RS("tb1_年度") : Dim wﾈﾝﾄﾞ0 As String = RS("tb1_年度")
                    Dim w都道府県番号 As String = RS("tb1_都道府県番号")
                    ' The same OLDHCD substitution as in 基FD02513 applies, so an insurer number in
                    ' the key can differ from the one in the WHERE clause.
                    Dim tmpHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If tmpHCD = "0" Then
                        tmpHCD = ""
                    End If
                    Dim w保険者番号 As String = Val(If(tmpHCD <> "", tmpHCD, RS("tb1_保険者番号"))).ToString("000")


                    Dim INS As String = ""
                    INS = INS & """" _
                            & "02514" _
                            & wﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) _
                            & Val(RS("tb1_都道府県番号")).ToString("00") _
                            & w保険者番号 & """"
                    INS = INS & "," & 0
                    INS = INS & "," & 0
                    INS = INS & "," & 0

                    INS = INS & "," & RS("tb1_H104")

                    ' This zero holds the fifth field's place, so H106 stays in the sixth position
                    ' of the line.
                    INS = INS & "," & 0
                    INS = INS & "," & RS("tb1_H106")

                    sw.WriteLine(CNM_CUT(INS))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            LOGCHK = False
            Exit Try

        Catch ex As Exception
            ' Wrapping keeps the method name in the message, so a failure can be traced to record
            ' 02514.
            Throw New Exception("基FD02514 " & ex.Message, ex)
        Finally
            If LOGCHK = True Then
                sw.Close()
            End If
            ' On failure, Finally still adds the lines written before the exception to CHKCNT,
            ' unless nothing was written and the file is empty.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD02514 = True
    End Function

    ''' <summary>
    ''' Record 02515 is the only one here that fills all six value fields from columns, with no
    ''' literal zeros.
    ''' </summary>
    Public Function 基FD02515(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim CMM As String = ""
        Dim LOGCHK As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        ' H047 to H049 are selected before H044 to H046, which matches the order in which the line
        ' is built.
        SQL += ",tb1.H047 As tb1_H047"
        SQL += ",tb1.H048 As tb1_H048"
        SQL += ",tb1.H049 As tb1_H049"
        SQL += ",tb1.H044 As tb1_H044"
        SQL += ",tb1.H045 As tb1_H045"
        SQL += ",tb1.H046 As tb1_H046"
        SQL += " from 様式24H As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
             & " and  " _
             & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
             & " and  " _
             & " tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD02515 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        LOGCHK = True
        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQL)
            If RS.HasRows = True Then
                Do Until Not RS.Read
                    Dim wﾈﾝﾄﾞ As Date = RS("tb1_年度") : Dim wﾈﾝﾄﾞ0 As String = RS("tb1_年度")
                    Dim w都道府県番号 As String = RS("tb1_都道府県番号")
                    Dim tmpHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If tmpHCD = "0" Then
                        tmpHCD = ""
                    End If
                    Dim w保険者番号 As String = Val(If(tmpHCD <> "", tmpHCD, RS("tb1_保険者番号"))).ToString("000")


                    Dim INS As String = ""
                    INS = INS & """" _
                            & "02515" _
                            & wﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) _
                            & Val(RS("tb1_都道府県番号")).ToString("00") _
                            & w保険者番号 & """"
                    ' The written order is H047, H048, H049, H044, H045, H046. Moving these lines
                    ' changes the field positions in the output.
                    INS = INS & "," & RS("tb1_H047")

                    INS = INS & "," & RS("tb1_H048")

                    INS = INS & "," & RS("tb1_H049")

                    INS = INS & "," & RS("tb1_H044")

                    INS = INS & "," & RS("tb1_H045")

                    INS = INS & "," & RS("tb1_H046")

                    sw.WriteLine(CNM_CUT(INS))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            LOGCHK = False
            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD02515 " & ex.Message, ex)
        Finally
            If LOGCHK = True Then
                sw.Close()
            End If
            ' The empty-file rule is the same as in the other methods: a call that wrote nothing
            ' to an empty file deletes it and leaves CHKCNT unchanged.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD02515 = True
    End Function

    ''' <summary>
    ''' Record 02516 follows the 02513 pattern of three zeros, then H054, H055 and H056.
    ''' </summary>
    Public Function 基FD02516(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim CMM As String = ""
        Dim LOGCHK As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H054 As tb1_H054"
        SQL += ",tb1.H055 As tb1_H055"
        SQL += ",tb1.H056 As tb1_H056"
        SQL += " from 様式24H As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
             & " and  " _
             & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
             & " and  " _
             & " tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD02516 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        LOGCHK = True
        Try
            OUTCNT = 0
            ' ExecuteSql2 runs inside the Try, so a query error is wrapped with this method's name
            ' and the writer is closed by Finally.
            RS = DBC.ExecuteSql2(SQL)
            If RS.HasRows = True Then
                Do Until Not RS.Read
                    Dim wﾈﾝﾄﾞ As Date = RS("tb1_年度") : Dim wﾈﾝﾄﾞ0 As String = RS("tb1_年度")
                    Dim w都道府県番号 As String = RS("tb1_都道府県番号")
                    Dim tmpHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If tmpHCD = "0" Then
                        tmpHCD = ""
                    End If
                    Dim w保険者番号 As String = Val(If(tmpHCD <> "", tmpHCD, RS("tb1_保険者番号"))).ToString("000")


                    Dim INS As String = ""
                    INS = INS & """" _
                            & "02516" _
                            & wﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) _
                            & Val(RS("tb1_都道府県番号")).ToString("00") _
                            & w保険者番号 & """"
                    INS = INS & "," & 0
                    INS = INS & "," & 0
                    INS = INS & "," & 0

                    ' Columns are concatenated as returned by the reader, with no number
                    ' formatting.
                    INS = INS & "," & RS("tb1_H054")

                    INS = INS & "," & RS("tb1_H055")

                    INS = INS & "," & RS("tb1_H056")

                    sw.WriteLine(CNM_CUT(INS))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            LOGCHK = False
            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD02516 " & ex.Message, ex)
        Finally
            If LOGCHK = True Then
                sw.Close()
            End If
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD02516 = True
    End Function

    ''' <summary>
    ''' Record 02517 follows the same pattern with H214, H215 and H216 after three zeros.
    ''' </summary>
    Public Function 基FD02517(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim CMM As String = ""
        Dim LOGCHK As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H214 As tb1_H214"
        SQL += ",tb1.H215 As tb1_H215"
        SQL += ",tb1.H216 As tb1_H216"
        SQL += " from 様式24H As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
             & " and  " _
             & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
             & " and  " _
             & " tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD02517 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        LOGCHK = True
        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQL)
            If RS.HasRows = True Then
                Do Until Not RS.Read
                    Dim wﾈﾝﾄﾞ As Date = RS("tb1_年度") : Dim wﾈﾝﾄﾞ0 As String = RS("tb1_年度")
                    Dim w都道府県番号 As String = RS("tb1_都道府県番号")
                    ' The lookup runs once per row, so each output line costs one Refer call in
                    ' addition to the main query.
                    Dim tmpHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If tmpHCD = "0" Then
                        tmpHCD = ""
                    End If
                    Dim w保険者番号 As String = Val(If(tmpHCD <> "", tmpHCD, RS("tb1_保険者番号"))).ToString("000")


                    Dim INS As String = ""
                    INS = INS & """" _
                            & "02517" _
                            & wﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) _
                            & Val(RS("tb1_都道府県番号")).ToString("00") _
                            & w保険者番号 & """"
                    INS = INS & "," & 0
                    INS = INS & "," & 0
                    INS = INS & "," & 0

                    INS = INS & "," & RS("tb1_H214")

                    INS = INS & "," & RS("tb1_H215")

                    INS = INS & "," & RS("tb1_H216")

                    ' OUTCNT is raised only after WriteLine returns, so a failed write is not
                    ' counted.
                    sw.WriteLine(CNM_CUT(INS))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            LOGCHK = False
            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD02517 " & ex.Message, ex)
        Finally
            If LOGCHK = True Then
                sw.Close()
            End If
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD02517 = True
    End Function

    ''' <summary>
    ''' Record 02518 writes three zeros, then H154, H155 and H156.
    ''' </summary>
    Public Function 基FD02518(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As Odbc.OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim CMM As String = ""
        Dim LOGCHK As Boolean = False

        SQL = "select "
        SQL += " tb1.年度 As tb1_年度"
        SQL += ",tb1.都道府県番号 As tb1_都道府県番号"
        SQL += ",tb1.保険者番号 As tb1_保険者番号"
        SQL += ",tb1.H154 As tb1_H154"
        SQL += ",tb1.H155 As tb1_H155"
        SQL += ",tb1.H156 As tb1_H156"
        SQL += " from 様式24H As tb1 "
        SQL += "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'  " _
             & " and  " _
             & " tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " _
             & " and  " _
             & " tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ) & ""
        SQL += " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD02518 = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)
        LOGCHK = True
        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(SQL)
            If RS.HasRows = True Then
                Do Until Not RS.Read
                    ' Only the last two digits of the year reach the key, so years a century apart
                    ' produce the same key prefix.
                    Dim wﾈﾝﾄﾞ As Date = RS("tb1_年度") : Dim wﾈﾝﾄﾞ0 As String = RS("tb1_年度")
                    Dim w都道府県番号 As String = RS("tb1_都道府県番号")
                    Dim tmpHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If tmpHCD = "0" Then
                        tmpHCD = ""
                    End If
                    Dim w保険者番号 As String = Val(If(tmpHCD <> "", tmpHCD, RS("tb1_保険者番号"))).ToString("000")


                    Dim INS As String = ""
                    INS = INS & """" _
                            & "02518" _
                            & wﾈﾝﾄﾞ.ToString("yyyy").Substring(2, 2) _
                            & Val(RS("tb1_都道府県番号")).ToString("00") _
                            & w保険者番号 & """"
                    INS = INS & "," & 0
                    INS = INS & "," & 0
                    INS = INS & "," & 0

                    INS = INS & "," & RS("tb1_H154")

                    INS = INS & "," & RS("tb1_H155")

                    INS = INS & "," & RS("tb1_H156")

                    sw.WriteLine(CNM_CUT(INS))
                    OUTCNT += 1
                Loop
            End If
            sw.Close()
            LOGCHK = False
            Exit Try

        Catch ex As Exception
            Throw New Exception("基FD02518 " & ex.Message, ex)
        Finally
            If LOGCHK = True Then
                sw.Close()
            End If
            ' A file that already held lines from earlier calls is kept even when this call writes
            ' none, and CHKCNT then grows by 0.
            If OUTCNT = 0 AndAlso File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If

            ' Disposal happens on both the success path and the exception path, after the file
            ' handling above.
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD02518 = True
    End Function

End Class
