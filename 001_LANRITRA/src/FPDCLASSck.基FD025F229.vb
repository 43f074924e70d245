' Exports rows of table 様式24HF2 for one year, prefecture number and insurer number into a
' Shift_JIS (code page 932) text file, with one function for each record code from 5F229 to 5F233.
' Each function builds its query and opens the writer, then reads rows through DBC.ExecuteSql2.
' For each row it maps the insurer number through Refer against 保険者マスタ and writes a quoted key and
' six comma-separated values through CNM_CUT. They share the class counters: OUTCNT is reset on
' each call and counts the lines written, and CHKCNT adds up those counts across calls. Every
' function appends to pPATH, so several calls in a row build one combined file.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes one 5F229 line for each matching row, filling all six value fields from A481, A482,
    ''' A483, A084, A085 and A086. It returns True whenever it finishes, because the False
    ''' assignment is always overwritten before a normal return. A failure reaches the caller as an
    ''' exception, not as False.
    ''' </summary>
    Public Function 基FD025F229(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim wSQL As String = ""
        Dim OutWork As String = ""
        Dim swFileOpen As Boolean = False

        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        wSQL &= ",tb1.A481 As tb1_A481"
        wSQL &= ",tb1.A482 As tb1_A482"
        wSQL &= ",tb1.A483 As tb1_A483"
        wSQL &= ",tb1.A084 As tb1_A084"
        wSQL &= ",tb1.A085 As tb1_A085"
        wSQL &= ",tb1.A086 As tb1_A086"
        wSQL &= " from 様式24HF2 As tb1 "
        ' Only the year is compared as quoted text, with apostrophes doubled. The prefecture and
        ' insurer arguments pass through Val and become numeric literals, so "ab" becomes 0 and
        ' "13x" becomes 13.
        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and " & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and " & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        Const cFUNCTION_NAME As String = "基FD025F229"

        基FD025F229 = False

        '出力ファイル準備
        Dim myEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The second argument True opens the file in append mode: earlier lines stay and new ones
        ' follow them. Opening creates pPATH if it is missing. The writer is created before the
        ' Try, so a failure to open it is not prefixed with the function name and skips the
        ' Finally.
        Dim sw As New StreamWriter(pPATH, True, myEncoding)
        ' This flag tells the Finally whether sw still needs closing. The normal path closes the
        ' writer itself and clears the flag.
        swFileOpen = True

        Try
            ' OUTCNT is reset on each call, so the Finally judges only this call's rows, while
            ' CHKCNT keeps the running total.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(wSQL)
            If RS.HasRows Then
                While RS.Read
                    ' With Option Strict Off, the 年度 value converts to Date implicitly. A value
                    ' that cannot convert throws, and the export ends through the Catch.
                    Dim myDate As Date = RS("tb1_年度")
                    Dim p保険者地方区分 As String
                    Dim p都道府県番号 As String
                    Dim wOLDHCD As String
                    Dim p保険者番号 As String
                    p保険者地方区分 = RS("tb1_年度")
                    p都道府県番号 = RS("tb1_都道府県番号")
                    ' Looks up an older insurer code in 保険者マスタ for this row's insurer number. The
                    ' next line treats a result of "0" the same as no old code.
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    ' Uses the old code when there is one, and the row's own number otherwise,
                    ' formatted to at least three digits. An old code of "12" gives "012", an
                    ' insurer number of 5 with no old code gives "005", and a four-digit value
                    ' such as 1234 stays "1234".
                    p保険者番号 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, RS("tb1_保険者番号")))).ToString("000")
                    '作成
                    OutWork = ""
                    ' The quoted key joins the record code, the last two digits of the year, a
                    ' two-digit prefecture and the insurer number. For year 2023, prefecture 7 and
                    ' insurer "012" the key is "5F2292307012".
                    OutWork &= """" & "5F229" & myDate.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & p保険者番号 & """"
                    OutWork &= "," & RS("tb1_A481")
                    OutWork &= "," & RS("tb1_A482")
                    OutWork &= "," & RS("tb1_A483")
                    OutWork &= "," & RS("tb1_A084")
                    OutWork &= "," & RS("tb1_A085")
                    OutWork &= "," & RS("tb1_A086")
                    ' The whole line goes through CNM_CUT only after all seven fields are joined.
                    sw.WriteLine(CNM_CUT(OutWork))
                    ' The counter rises only after WriteLine returns, so it matches the lines
                    ' actually written.
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' Closing here on success flushes the buffered text before the Finally reads the file
            ' length. Clearing the flag prevents a second close.
            sw.Close()
            swFileOpen = False
        Catch ex As Exception
            ' Keeps the original exception as the inner exception and prefixes the function name,
            ' so the caller can tell which record code failed. The Finally still runs before the
            ' exception leaves.
            Throw New Exception(cFUNCTION_NAME & " " & ex.Message, ex)
        Finally
            ' This branch runs only after an exception, while the writer is still open.
            If swFileOpen Then
                sw.Close()
            End If
            ' An empty result deletes the file at pPATH only while it is empty, keeping rows from
            ' earlier appends. The writer has to be closed first, or the open handle blocks the
            ' delete.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' Lines written before a failure stay in the file and are still added to CHKCNT.
                ' When OUTCNT is 0 but the file holds earlier rows, this adds nothing.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed last, after the file handling, whether or not any rows were
            ' read.
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD025F229 = True
    End Function
    ''' <summary>
    ''' Writes one 5F230 line per matching row. The first three value fields are fixed at 0 and the
    ''' last three come from A094, A095 and A096, keeping the seven-field layout used by 5F229.
    ''' </summary>
    Public Function 基FD025F230(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim wSQL As String = ""
        Dim OutWork As String = ""
        Dim swFileOpen As Boolean = False

        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        wSQL &= ",tb1.A094 As tb1_A094"
        wSQL &= ",tb1.A095 As tb1_A095"
        wSQL &= ",tb1.A096 As tb1_A096"
        wSQL &= " from 様式24HF2 As tb1 "
        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and " & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and " & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        Const cFUNCTION_NAME As String = "基FD025F230"

        基FD025F230 = False

        '出力ファイル準備
        Dim myEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, myEncoding)
        swFileOpen = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(wSQL)
            ' With no rows the loop is skipped and OUTCNT stays 0. A file that this call created
            ' empty on opening is then deleted in the Finally.
            If RS.HasRows Then
                While RS.Read
                    Dim myDate As Date = RS("tb1_年度")
                    Dim p保険者地方区分 As String
                    Dim p都道府県番号 As String
                    Dim wOLDHCD As String
                    Dim p保険者番号 As String
                    p保険者地方区分 = RS("tb1_年度")
                    p都道府県番号 = RS("tb1_都道府県番号")
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    ' The same insurer mapping applies: a non-empty old code other than "0"
                    ' replaces the row's insurer number, padded to three digits.
                    p保険者番号 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, RS("tb1_保険者番号")))).ToString("000")
                    '作成
                    OutWork = ""
                    ' The key has the same shape as in 5F229 with code 5F230. For year 2019,
                    ' prefecture 13 and insurer number 5 the key is "5F2301913005".
                    OutWork &= """" & "5F230" & myDate.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & p保険者番号 & """"
                    ' The literal zeros fill value fields one to three, so A094 to A096 land in
                    ' fields five to seven of the line, counting the key as field one.
                    OutWork &= "," & 0
                    OutWork &= "," & 0
                    OutWork &= "," & 0
                    OutWork &= "," & RS("tb1_A094")
                    OutWork &= "," & RS("tb1_A095")
                    OutWork &= "," & RS("tb1_A096")
                    sw.WriteLine(CNM_CUT(OutWork))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            sw.Close()
            swFileOpen = False
        Catch ex As Exception
            ' Rows already written stay in the appended file when this exception is raised.
            Throw New Exception(cFUNCTION_NAME & " " & ex.Message, ex)
        Finally
            If swFileOpen Then
                sw.Close()
            End If
            ' An empty result deletes the file at pPATH only while the file is empty. The writer is
            ' already closed by this point.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD025F230 = True
    End Function
    ''' <summary>
    ''' Writes one 5F231 line per matching row. The three leading value fields are 0, followed by
    ''' A264, A265 and A266.
    ''' </summary>
    Public Function 基FD025F231(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim wSQL As String = ""
        Dim OutWork As String = ""
        Dim swFileOpen As Boolean = False

        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        wSQL &= ",tb1.A264 As tb1_A264"
        wSQL &= ",tb1.A265 As tb1_A265"
        wSQL &= ",tb1.A266 As tb1_A266"
        wSQL &= " from 様式24HF2 As tb1 "
        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and " & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and " & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        Const cFUNCTION_NAME As String = "基FD025F231"

        基FD025F231 = False

        '出力ファイル準備
        Dim myEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, myEncoding)
        swFileOpen = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(wSQL)
            ' An empty result skips the loop, and the only file change is the possible deletion of
            ' an empty file in the Finally.
            If RS.HasRows Then
                While RS.Read
                    Dim myDate As Date = RS("tb1_年度")
                    Dim p保険者地方区分 As String
                    Dim p都道府県番号 As String
                    Dim wOLDHCD As String
                    Dim p保険者番号 As String
                    p保険者地方区分 = RS("tb1_年度")
                    p都道府県番号 = RS("tb1_都道府県番号")
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    ' Val turns an old code such as "007" into 7 before formatting, so leading
                    ' zeros in the master table do not change the result.
                    p保険者番号 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, RS("tb1_保険者番号")))).ToString("000")
                    '作成
                    OutWork = ""
                    ' The year part takes characters 2 and 3 of the four-digit year, so 2024
                    ' contributes "24".
                    OutWork &= """" & "5F231" & myDate.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & p保険者番号 & """"
                    ' The zeros in fields two to four keep A264 to A266 in the same positions as
                    ' the other record codes' last three values.
                    OutWork &= "," & 0
                    OutWork &= "," & 0
                    OutWork &= "," & 0
                    OutWork &= "," & RS("tb1_A264")
                    OutWork &= "," & RS("tb1_A265")
                    OutWork &= "," & RS("tb1_A266")
                    sw.WriteLine(CNM_CUT(OutWork))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' The close must come before the Finally, so the length check sees the flushed size.
            sw.Close()
            swFileOpen = False
        Catch ex As Exception
            Throw New Exception(cFUNCTION_NAME & " " & ex.Message, ex)
        Finally
            If swFileOpen Then
                sw.Close()
            End If
            ' An empty result deletes the file at pPATH only while the file is empty. The writer is
            ' already closed by this point.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD025F231 = True
    End Function
    ''' <summary>
    ''' Writes one 5F232 line per matching row: three fixed 0 values, then A274, A275 and A276.
    ''' </summary>
    Public Function 基FD025F232(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim wSQL As String = ""
        Dim OutWork As String = ""
        Dim swFileOpen As Boolean = False

        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        wSQL &= ",tb1.A274 As tb1_A274"
        wSQL &= ",tb1.A275 As tb1_A275"
        wSQL &= ",tb1.A276 As tb1_A276"
        wSQL &= " from 様式24HF2 As tb1 "
        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and " & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and " & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        Const cFUNCTION_NAME As String = "基FD025F232"

        基FD025F232 = False

        '出力ファイル準備
        Dim myEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, myEncoding)
        swFileOpen = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(wSQL)
            If RS.HasRows Then
                While RS.Read
                    Dim myDate As Date = RS("tb1_年度")
                    Dim p保険者地方区分 As String
                    Dim p都道府県番号 As String
                    Dim wOLDHCD As String
                    Dim p保険者番号 As String
                    p保険者地方区分 = RS("tb1_年度")
                    p都道府県番号 = RS("tb1_都道府県番号")
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    ' An insurer number with no old code is used as is, so a row with insurer 250
                    ' gives "250".
                    p保険者番号 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, RS("tb1_保険者番号")))).ToString("000")
                    '作成
                    OutWork = ""
                    ' For year 2021, prefecture 1 and insurer "250" the key is "5F2322101250".
                    OutWork &= """" & "5F232" & myDate.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & p保険者番号 & """"
                    ' Fixed zeros hold the three leading value positions, so each 5F232 line also
                    ' has seven fields.
                    OutWork &= "," & 0
                    OutWork &= "," & 0
                    OutWork &= "," & 0
                    OutWork &= "," & RS("tb1_A274")
                    OutWork &= "," & RS("tb1_A275")
                    OutWork &= "," & RS("tb1_A276")
                    sw.WriteLine(CNM_CUT(OutWork))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            sw.Close()
            swFileOpen = False
        Catch ex As Exception
            Throw New Exception(cFUNCTION_NAME & " " & ex.Message, ex)
        Finally
            ' This closes the writer after a failed read or write, so the file handle is released
            ' before the delete check below.
            If swFileOpen Then
                sw.Close()
            End If
            ' An empty result deletes the file at pPATH only while the file is empty. The writer is
            ' already closed by this point.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD025F232 = True
    End Function
    ''' <summary>
    ''' Writes one 5F233 line per matching row. A491, A492, A493 and A104 fill the first four value
    ''' fields, the fifth is fixed at 0 and A106 fills the sixth. A105 is not selected.
    ''' </summary>
    Public Function 基FD025F233(ByVal pPATH As String, ByVal pﾈﾝﾄﾞ As String,
                            ByVal pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String,
                            ByVal pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean

        Dim RS As OdbcDataReader = Nothing
        Dim wSQL As String = ""
        Dim OutWork As String = ""
        Dim swFileOpen As Boolean = False

        wSQL = "select "
        wSQL &= " tb1.年度 As tb1_年度"
        wSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        wSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        wSQL &= ",tb1.A491 As tb1_A491"
        wSQL &= ",tb1.A492 As tb1_A492"
        wSQL &= ",tb1.A493 As tb1_A493"
        wSQL &= ",tb1.A104 As tb1_A104"
        wSQL &= ",tb1.A106 As tb1_A106"
        wSQL &= " from 様式24HF2 As tb1 "
        wSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " &
            "  and " & "  tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " " &
            "  and " & "  tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        wSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        Const cFUNCTION_NAME As String = "基FD025F233"

        基FD025F233 = False

        '出力ファイル準備
        Dim myEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, myEncoding)
        swFileOpen = True

        Try
            OUTCNT = 0
            RS = DBC.ExecuteSql2(wSQL)
            If RS.HasRows Then
                While RS.Read
                    Dim myDate As Date = RS("tb1_年度")
                    Dim p保険者地方区分 As String
                    Dim p都道府県番号 As String
                    Dim wOLDHCD As String
                    Dim p保険者番号 As String
                    p保険者地方区分 = RS("tb1_年度")
                    p都道府県番号 = RS("tb1_都道府県番号")
                    wOLDHCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If wOLDHCD = "0" Then wOLDHCD = ""
                    p保険者番号 = Val(CStr(If(wOLDHCD <> "", wOLDHCD, RS("tb1_保険者番号")))).ToString("000")
                    '作成
                    OutWork = ""
                    ' The key follows the same pattern with code 5F233. For year 2022, prefecture
                    ' 40 and insurer 3 it is "5F2332240003".
                    OutWork &= """" & "5F233" & myDate.ToString("yyyy").Substring(2, 2) & Val(RS("tb1_都道府県番号")).ToString("00") & p保険者番号 & """"
                    OutWork &= "," & RS("tb1_A491")
                    OutWork &= "," & RS("tb1_A492")
                    OutWork &= "," & RS("tb1_A493")
                    OutWork &= "," & RS("tb1_A104")
                    ' The fixed 0 takes the fifth value position, so A106 still lands in the last
                    ' field of the line.
                    OutWork &= "," & 0
                    OutWork &= "," & RS("tb1_A106")
                    sw.WriteLine(CNM_CUT(OutWork))
                    OUTCNT = OUTCNT + 1
                End While
            End If
            sw.Close()
            swFileOpen = False
        Catch ex As Exception
            Throw New Exception(cFUNCTION_NAME & " " & ex.Message, ex)
        Finally
            If swFileOpen Then
                sw.Close()
            End If
            ' An empty result deletes the file at pPATH only while the file is empty. The writer is
            ' already closed by this point.
            If OUTCNT = 0 And File.Exists(pPATH) AndAlso New FileInfo(pPATH).Length = 0 Then
                File.Delete(pPATH)
            Else
                ' CHKCNT grows by this call's row count, so after all five functions it holds the
                ' total lines written by them, including any from calls that failed partway.
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RS IsNot Nothing Then RS.Dispose()
        End Try

        基FD025F233 = True
    End Function
End Class
