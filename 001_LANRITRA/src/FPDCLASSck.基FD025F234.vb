' Exports rows of the 様式24HF2 table as quoted-key, comma-separated lines appended to a text file
' in code page 932, with one method per record type from 5F234 to 5F239. Every method runs the
' same steps: build a query filtered to one year, prefecture number and insurer number, open the
' output in append mode, map the insurer number through 保険者マスタ, write one line per row through
' CNM_CUT, then tidy up in Finally. The methods share the class fields OUTCNT and CHKCNT. Each
' call resets OUTCNT to zero, so it holds only that call's row count, while CHKCNT keeps growing
' across calls. Several methods can target the same path, because each one appends and a file is
' removed only while it is still empty.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.Odbc
Imports System.IO
Imports System.Text
Imports System.Linq

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes the 5F234 lines: the key, then A501, A502, A503, A344, A345 and A346 from each
    ''' matching row. Callers get True on success. Any error inside Try comes back as an exception
    ''' whose message starts with the method name, so the False assigned below is never what a
    ''' caller receives.
    ''' </summary>
    Public Function 基FD025F234(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim MDR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim wLINE As String = ""
        Dim OPENFLG As Boolean = False
        SQLSTR = ""
        SQLSTR = SQLSTR & "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.A501 As tb1_A501"
        SQLSTR = SQLSTR & ",tb1.A502 As tb1_A502"
        SQLSTR = SQLSTR & ",tb1.A503 As tb1_A503"
        SQLSTR = SQLSTR & ",tb1.A344 As tb1_A344"
        SQLSTR = SQLSTR & ",tb1.A345 As tb1_A345"
        SQLSTR = SQLSTR & ",tb1.A346 As tb1_A346"
        SQLSTR = SQLSTR & " from 様式24HF2 As tb1 "
        ' The year is quoted as text with single quotes doubled, while the prefecture and insurer
        ' go through Val and are inserted as numbers: "13" becomes 13, "12A" becomes 12, and a
        ' non-numeric value becomes 0.
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F234 = False
        ' The writer is opened before Try, so a failure to open the path is not wrapped with the
        ' method name and skips the Finally block. Append mode creates the file when it is absent,
        ' which is why Finally may have to delete an empty one. Code page 932 is Shift_JIS.
        Dim oLogW As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        OPENFLG = True
        Try

            ' OUTCNT is a shared class field, reset here so that Finally counts only the rows
            ' written by this call.
            OUTCNT = 0

            ' The reader returned by DBC.ExecuteSql2 is disposed in Finally, even when the loop
            ' fails.
            MDR = DBC.ExecuteSql2(SQLSTR)
            If MDR.HasRows Then
                While MDR.Read
                    ' The 年度 value is converted to Date, so it must hold something convertible to
                    ' a date; otherwise the conversion throws and ends the whole export. Only its
                    ' year is used, in the key below.
                    Dim w改定日 As Date = MDR("tb1_年度")

                    Dim w年度 As String = MDR("tb1_年度")
                    Dim w都道府県番号 As String = MDR("tb1_都道府県番号")
                    ' Looks up the insurer's OLDHCD in 保険者マスタ, using the row's insurer number as
                    ' HCD.
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MDR("tb1_保険者番号"))
                    ' A returned "0" is treated the same as having no old code.
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    ' The old code wins when present. Val then strips any text and "000" pads to
                    ' three digits: OLDHCD "7" gives "007", and with no old code an insurer number
                    ' 123 stays "123". Values of 1000 or more come out with four digits and
                    ' lengthen the key.
                    Dim w保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, MDR("tb1_保険者番号")))).ToString("000")
                    wLINE = ""
                    '形式番号
                    wLINE &= """" & "5F234" & w改定日.ToString("yyyy").Substring(2, 2) & Val(MDR("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    wLINE &= "," & MDR("tb1_A501")
                    wLINE &= "," & MDR("tb1_A502")
                    wLINE &= "," & MDR("tb1_A503")
                    wLINE &= "," & MDR("tb1_A344")
                    wLINE &= "," & MDR("tb1_A345")
                    wLINE &= "," & MDR("tb1_A346")
                    ' The whole line, key included, passes through CNM_CUT before it is written.
                    ' OUTCNT rises only after the write returns.
                    oLogW.WriteLine(CNM_CUT(wLINE))
                    OUTCNT += 1
                End While
            End If
            ' Closing here and clearing OPENFLG stops Finally from closing the writer a second
            ' time.
            oLogW.Close()
            OPENFLG = False
            Return True
        Catch ex As Exception
            ' The original exception is kept as InnerException, and the rows counted so far stay
            ' in OUTCNT for Finally.
            Throw New Exception("基FD025F234 " & ex.Message, ex)
        Finally
            If OPENFLG = True Then
                oLogW.Close()
            End If
            ' An empty result deletes the file only while it is empty, keeping earlier calls' lines.
            ' Otherwise this call's rows are added to CHKCNT, even when an exception stopped the
            ' loop part way.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is released last, after the file handling, and only if the query produced
            ' one.
            If MDR IsNot Nothing Then MDR.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Writes the 5F235 lines with the same query shape, key mapping and cleanup as 基FD025F234;
    ''' only the record type and the exported columns differ.
    ''' </summary>
    Public Function 基FD025F235(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim MDR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim wLINE As String = ""
        Dim OPENFLG As Boolean = False
        SQLSTR = ""
        SQLSTR = SQLSTR & "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.A354 As tb1_A354"
        SQLSTR = SQLSTR & ",tb1.A355 As tb1_A355"
        SQLSTR = SQLSTR & ",tb1.A356 As tb1_A356"
        SQLSTR = SQLSTR & " from 様式24HF2 As tb1 "
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F235 = False
        Dim oLogW As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        OPENFLG = True
        Try

            OUTCNT = 0

            MDR = DBC.ExecuteSql2(SQLSTR)
            If MDR.HasRows Then
                While MDR.Read
                    Dim w改定日 As Date = MDR("tb1_年度")

                    Dim w年度 As String = MDR("tb1_年度")
                    Dim w都道府県番号 As String = MDR("tb1_都道府県番号")
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MDR("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    Dim w保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, MDR("tb1_保険者番号")))).ToString("000")
                    wLINE = ""
                    '形式番号
                    wLINE &= """" & "5F235" & w改定日.ToString("yyyy").Substring(2, 2) & Val(MDR("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' Positions two to four are written as literal 0, so 5F235 lines keep the same
                    ' field count as 5F234 lines, with A354, A355 and A356 in the last three
                    ' places.
                    wLINE &= "," & 0
                    wLINE &= "," & 0
                    wLINE &= "," & 0
                    wLINE &= "," & MDR("tb1_A354")
                    wLINE &= "," & MDR("tb1_A355")
                    wLINE &= "," & MDR("tb1_A356")
                    oLogW.WriteLine(CNM_CUT(wLINE))
                    OUTCNT += 1
                End While
            End If
            oLogW.Close()
            OPENFLG = False
            Return True
        Catch ex As Exception
            Throw New Exception("基FD025F235 " & ex.Message, ex)
        Finally
            If OPENFLG = True Then
                oLogW.Close()
            End If
            ' Follows the same rule as 基FD025F234: a call that wrote nothing deletes the file only
            ' if it is still zero bytes, and any other outcome adds this call's rows to CHKCNT.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If MDR IsNot Nothing Then MDR.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Writes the 5F236 lines, following 基FD025F234 step for step except for the record type and
    ''' the columns A364, A365 and A366.
    ''' </summary>
    Public Function 基FD025F236(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim MDR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim wLINE As String = ""
        Dim OPENFLG As Boolean = False
        SQLSTR = ""
        SQLSTR = SQLSTR & "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.A364 As tb1_A364"
        SQLSTR = SQLSTR & ",tb1.A365 As tb1_A365"
        SQLSTR = SQLSTR & ",tb1.A366 As tb1_A366"
        SQLSTR = SQLSTR & " from 様式24HF2 As tb1 "
        ' Uses the same filter as the other exporters: the year is quoted text, while the
        ' prefecture and insurer are numbers produced by Val.
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F236 = False
        Dim oLogW As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        OPENFLG = True
        Try

            OUTCNT = 0

            MDR = DBC.ExecuteSql2(SQLSTR)
            If MDR.HasRows Then
                While MDR.Read
                    Dim w改定日 As Date = MDR("tb1_年度")

                    Dim w年度 As String = MDR("tb1_年度")
                    Dim w都道府県番号 As String = MDR("tb1_都道府県番号")
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MDR("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    Dim w保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, MDR("tb1_保険者番号")))).ToString("000")
                    wLINE = ""
                    '形式番号
                    wLINE &= """" & "5F236" & w改定日.ToString("yyyy").Substring(2, 2) & Val(MDR("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' Three fixed zeros fill positions two to four, so the line keeps seven
                    ' fields, with A364 to A366 at the end.
                    wLINE &= "," & 0
                    wLINE &= "," & 0
                    wLINE &= "," & 0
                    wLINE &= "," & MDR("tb1_A364")
                    wLINE &= "," & MDR("tb1_A365")
                    wLINE &= "," & MDR("tb1_A366")
                    oLogW.WriteLine(CNM_CUT(wLINE))
                    OUTCNT += 1
                End While
            End If
            oLogW.Close()
            OPENFLG = False
            Return True
        Catch ex As Exception
            Throw New Exception("基FD025F236 " & ex.Message, ex)
        Finally
            If OPENFLG = True Then
                oLogW.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If MDR IsNot Nothing Then MDR.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Writes the 5F237 lines in the same way as the other exporters, taking A374, A375 and A376
    ''' from the matching rows.
    ''' </summary>
    Public Function 基FD025F237(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim MDR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim wLINE As String = ""
        Dim OPENFLG As Boolean = False
        SQLSTR = ""
        SQLSTR = SQLSTR & "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.A374 As tb1_A374"
        SQLSTR = SQLSTR & ",tb1.A375 As tb1_A375"
        SQLSTR = SQLSTR & ",tb1.A376 As tb1_A376"
        SQLSTR = SQLSTR & " from 様式24HF2 As tb1 "
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F237 = False
        Dim oLogW As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        OPENFLG = True
        Try

            OUTCNT = 0

            MDR = DBC.ExecuteSql2(SQLSTR)
            If MDR.HasRows Then
                While MDR.Read
                    Dim w改定日 As Date = MDR("tb1_年度")

                    Dim w年度 As String = MDR("tb1_年度")
                    Dim w都道府県番号 As String = MDR("tb1_都道府県番号")
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MDR("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    Dim w保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, MDR("tb1_保険者番号")))).ToString("000")
                    wLINE = ""
                    '形式番号
                    wLINE &= """" & "5F237" & w改定日.ToString("yyyy").Substring(2, 2) & Val(MDR("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' Fixed zeros pad positions two to four before A374 to A376, matching the
                    ' 5F234 line width.
                    wLINE &= "," & 0
                    wLINE &= "," & 0
                    wLINE &= "," & 0
                    wLINE &= "," & MDR("tb1_A374")
                    wLINE &= "," & MDR("tb1_A375")
                    wLINE &= "," & MDR("tb1_A376")
                    oLogW.WriteLine(CNM_CUT(wLINE))
                    OUTCNT += 1
                End While
            End If
            oLogW.Close()
            OPENFLG = False
            Return True
        Catch ex As Exception
            Throw New Exception("基FD025F237 " & ex.Message, ex)
        Finally
            If OPENFLG = True Then
                oLogW.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If MDR IsNot Nothing Then MDR.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Writes the 5F238 lines in the same way as the other exporters, taking A384, A385 and A386
    ''' from the matching rows.
    ''' </summary>
    Public Function 基FD025F238(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim MDR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim wLINE As String = ""
        Dim OPENFLG As Boolean = False
        SQLSTR = ""
        SQLSTR = SQLSTR & "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.A384 As tb1_A384"
        SQLSTR = SQLSTR & ",tb1.A385 As tb1_A385"
        SQLSTR = SQLSTR & ",tb1.A386 As tb1_A386"
        SQLSTR = SQLSTR & " from 様式24HF2 As tb1 "
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F238 = False
        Dim oLogW As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        OPENFLG = True
        Try

            OUTCNT = 0

            MDR = DBC.ExecuteSql2(SQLSTR)
            If MDR.HasRows Then
                While MDR.Read
                    Dim w改定日 As Date = MDR("tb1_年度")

                    Dim w年度 As String = MDR("tb1_年度")
                    Dim w都道府県番号 As String = MDR("tb1_都道府県番号")
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MDR("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    Dim w保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, MDR("tb1_保険者番号")))).ToString("000")
                    wLINE = ""
                    '形式番号
                    wLINE &= """" & "5F238" & w改定日.ToString("yyyy").Substring(2, 2) & Val(MDR("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' Fixed zeros pad positions two to four before A384 to A386, matching the
                    ' 5F234 line width.
                    wLINE &= "," & 0
                    wLINE &= "," & 0
                    wLINE &= "," & 0
                    wLINE &= "," & MDR("tb1_A384")
                    wLINE &= "," & MDR("tb1_A385")
                    wLINE &= "," & MDR("tb1_A386")
                    oLogW.WriteLine(CNM_CUT(wLINE))
                    OUTCNT += 1
                End While
            End If
            oLogW.Close()
            OPENFLG = False
            Return True
        Catch ex As Exception
            Throw New Exception("基FD025F238 " & ex.Message, ex)
        Finally
            If OPENFLG = True Then
                oLogW.Close()
            End If
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            If MDR IsNot Nothing Then MDR.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Writes the 5F239 lines in the same way as the other exporters, taking A394, A395 and A396
    ''' from the matching rows.
    ''' </summary>
    Public Function 基FD025F239(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim MDR As OdbcDataReader = Nothing
        Dim SQLSTR As String = ""
        Dim wLINE As String = ""
        Dim OPENFLG As Boolean = False
        SQLSTR = ""
        SQLSTR = SQLSTR & "select "
        SQLSTR = SQLSTR & " tb1.年度 As tb1_年度"
        SQLSTR = SQLSTR & ",tb1.都道府県番号 As tb1_都道府県番号"
        SQLSTR = SQLSTR & ",tb1.保険者番号 As tb1_保険者番号"
        SQLSTR = SQLSTR & ",tb1.A394 As tb1_A394"
        SQLSTR = SQLSTR & ",tb1.A395 As tb1_A395"
        SQLSTR = SQLSTR & ",tb1.A396 As tb1_A396"
        SQLSTR = SQLSTR & " from 様式24HF2 As tb1 "
        SQLSTR = SQLSTR & "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)

        SQLSTR = SQLSTR & " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        基FD025F239 = False
        Dim oLogW As New System.IO.StreamWriter(pPATH, True, System.Text.Encoding.GetEncoding(932))
        OPENFLG = True
        Try

            OUTCNT = 0

            MDR = DBC.ExecuteSql2(SQLSTR)
            If MDR.HasRows Then
                While MDR.Read
                    Dim w改定日 As Date = MDR("tb1_年度")

                    Dim w年度 As String = MDR("tb1_年度")
                    Dim w都道府県番号 As String = MDR("tb1_都道府県番号")
                    Dim wOLDHCD As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & MDR("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    Dim w保険者番号 As String = Val(CStr(If(wOLDHCD <> "", wOLDHCD, MDR("tb1_保険者番号")))).ToString("000")
                    wLINE = ""
                    '形式番号
                    wLINE &= """" & "5F239" & w改定日.ToString("yyyy").Substring(2, 2) & Val(MDR("tb1_都道府県番号")).ToString("00") & w保険者番号 & """"
                    ' Fixed zeros pad positions two to four before A394 to A396, matching the
                    ' 5F234 line width.
                    wLINE &= "," & 0
                    wLINE &= "," & 0
                    wLINE &= "," & 0
                    wLINE &= "," & MDR("tb1_A394")
                    wLINE &= "," & MDR("tb1_A395")
                    wLINE &= "," & MDR("tb1_A396")
                    oLogW.WriteLine(CNM_CUT(wLINE))
                    OUTCNT += 1
                End While
            End If
            oLogW.Close()
            OPENFLG = False
            Return True
        Catch ex As Exception
            Throw New Exception("基FD025F239 " & ex.Message, ex)
        Finally
            If OPENFLG = True Then
                oLogW.Close()
            End If
            ' OUTCNT is reset at the start of each call, so a caller reading it after this method
            ' returns sees only this call's count, while CHKCNT holds the running total over every
            ' call.
            If OUTCNT = 0 And System.IO.File.Exists(pPATH) AndAlso New System.IO.FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT += OUTCNT
            End If
            ' The reader is disposed after the file decision, so an error during disposal cannot
            ' skip the CHKCNT update above.
            If MDR IsNot Nothing Then MDR.Dispose()
        End Try
    End Function

End Class
