' Writes rows of the 様式24H table to a comma-separated text file, with one method per output record
' type (02525 to 02530). Each method selects a different set of H columns for one year, prefecture
' number and insurer number. Every method follows the same path: build the query, open the target
' file for appending in code page 932, read each row, build a line whose quoted key joins the
' record code, the two-digit year, the two-digit prefecture number and a three-digit insurer
' number, then write that line. The class members OUTCNT and CHKCNT are shared by all six methods:
' OUTCNT counts only the current call's lines, while CHKCNT collects the totals across calls.
' Because the file is opened for appending and only an empty file is deleted, several of these
' methods can write into one path in turn.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports System.IO

Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Returns True on every normal exit and reports failure only as an exception, so the return
    ''' value does not distinguish an empty result from a filled one; CHKCNT and whether the file
    ''' still exists do. The three text parameters are the year, prefecture number and insurer
    ''' number that pin the query.
    ''' </summary>
    Public Function 基FD02525(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RtnCode As Boolean = False
        Dim OdbcRd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim w_outData As String = ""
        Dim fileOpen As Boolean = False
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H264 As tb1_H264"
        strSQL &= ",tb1.H265 As tb1_H265"
        strSQL &= ",tb1.H266 As tb1_H266"
        strSQL &= " from 様式24H As tb1 "
        ' The year is compared as a quoted string with single quotes doubled, so 2015 becomes
        ' '2015'. The two numbers go through Val, which keeps only the leading numeric part: "13"
        ' gives 13, and a non-numeric string gives 0, so the filter compares against 0 rather than
        ' raising an error.
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' All three sort keys are fixed by the WHERE clause, so this order only matters if several
        ' rows share the same year, prefecture and insurer.
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RtnCode = False
        ' Code page 932 is the Japanese Shift_JIS encoding, so the written bytes follow it.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The writer is opened before the Try in append mode. A bad path therefore raises the
        ' StreamWriter's own exception without the method-name prefix added below, and the Finally
        ' does not run for it. Existing lines in the file are kept; this call only adds to the
        ' end.
        Dim sw2 = New System.IO.StreamWriter(pPATH, True, enc)
        fileOpen = True            'ファイルオープン
        Try
            ' Reset here so the Finally counts only this call's rows. If the query itself fails,
            ' the count stays 0 and the file is deleted while it is still empty.
            OUTCNT = 0
            OdbcRd = DBC.ExecuteSql2(strSQL)
            If OdbcRd.HasRows = True Then
                Do While OdbcRd.Read()
                    ' The year column is read as a Date even though the query compares it as text.
                    ' Under Option Strict Off the conversion happens at run time, and a value that
                    ' cannot become a date raises an exception that the Catch below wraps.
                    Dim w_tb1_年度 As Date = OdbcRd("tb1_年度")
                    Dim w_tb1_年度Wareki As String = OdbcRd("tb1_年度")
                    Dim w_tb1_都道府県番号 As String = OdbcRd("tb1_都道府県番号")
                    ' Looks up OLDHCD in 保険者マスタ for the row's insurer number; when an old number
                    ' is found and is not "0", it replaces the current one in the output key.
                    Dim w_古保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdbcRd("tb1_保険者番号"))
                    ' A stored "0" is treated the same as no old number, so the current insurer
                    ' number is used.
                    If w_古保険者番号 = "0" Then w_古保険者番号 = ""
                    '共通項目
                    Dim 共通項目 As String = Val(CStr(If(w_古保険者番号 <> "", w_古保険者番号, OdbcRd("tb1_保険者番号")))).ToString("000")
                    w_outData = ""
                    ' The key is one quoted field: record code, the last two digits of the
                    ' four-digit year, the prefecture number padded to two digits, and the
                    ' three-digit insurer part. For example, a year of 2015-04-01, prefecture 1
                    ' and insurer 27 give "025251501027".
                    w_outData &= """" & "02525" & (w_tb1_年度).ToString("yyyy").Substring(2, 2) & Val(OdbcRd("tb1_都道府県番号")).ToString("00") & 共通項目 & """"
                    '区分
                    w_outData &= "," & 0
                    '区分
                    w_outData &= "," & 0
                    '経過措置政令月
                    w_outData &= "," & 0
                    'H264
                    w_outData &= "," & OdbcRd("tb1_H264")
                    'H265
                    w_outData &= "," & OdbcRd("tb1_H265")
                    'H266
                    w_outData &= "," & OdbcRd("tb1_H266")
                    w_outData = CNM_CUT(w_outData)
                    sw2.WriteLine(w_outData)
                    ' OUTCNT rises only after the line is written, so a failure inside this loop
                    ' leaves it equal to the number of lines already written by this call.
                    OUTCNT += 1
                Loop
            End If
            ' Closing here flushes the buffered lines before Finally checks the file length, and
            ' clearing fileOpen afterwards stops Finally from closing the writer a second time.
            sw2.Close()            'ファイルクローズ
            fileOpen = False        'クローズフラグ

        Catch ex As Exception
            ' The method name is prefixed to the message and the original exception is kept as the
            ' inner one, so callers can tell which record type failed.
            Throw New Exception("基FD02525 " & ex.Message, ex)
        Finally
            ' fileOpen is still True here only when an exception happened before the normal close.
            ' Closing flushes the lines already written, so the length check below sees them.
            If fileOpen Then sw2.Close()            'ファイルクローズ
            ' With no rows the file is deleted only while it is still empty, so lines that earlier
            ' calls appended stay. Otherwise the count is added to CHKCNT. This also happens when an exception is
            ' leaving after some rows were written, and those rows stay in the file.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then File.Delete(pPATH) Else CHKCNT += OUTCNT '2016/01/08 タイトルのみの場合は削除する
            ' The reader is disposed after the file decision, and only if the query got as far as
            ' returning one.
            If OdbcRd IsNot Nothing Then OdbcRd.Dispose()
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Same flow as 基FD02525, but it selects H274 to H276 and writes record code 02526.
    ''' </summary>
    Public Function 基FD02526(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RtnCode As Boolean = False
        Dim OdbcRd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim w_outData As String = ""
        Dim fileOpen As Boolean = False
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H274 As tb1_H274"
        strSQL &= ",tb1.H275 As tb1_H275"
        strSQL &= ",tb1.H276 As tb1_H276"
        strSQL &= " from 様式24H As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RtnCode = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw2 = New System.IO.StreamWriter(pPATH, True, enc)
        fileOpen = True            'ファイルオープン
        Try
            OUTCNT = 0
            OdbcRd = DBC.ExecuteSql2(strSQL)
            If OdbcRd.HasRows = True Then
                Do While OdbcRd.Read()
                    Dim w_tb1_年度 As Date = OdbcRd("tb1_年度")
                    Dim w_tb1_年度Wareki As String = OdbcRd("tb1_年度")
                    Dim w_tb1_都道府県番号 As String = OdbcRd("tb1_都道府県番号")
                    Dim w_古保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdbcRd("tb1_保険者番号"))
                    If w_古保険者番号 = "0" Then w_古保険者番号 = ""
                    '共通項目
                    Dim 共通項目 As String = Val(CStr(If(w_古保険者番号 <> "", w_古保険者番号, OdbcRd("tb1_保険者番号")))).ToString("000")
                    w_outData = ""
                    w_outData &= """" & "02526" & (w_tb1_年度).ToString("yyyy").Substring(2, 2) & Val(OdbcRd("tb1_都道府県番号")).ToString("00") & 共通項目 & """"
                    '区分
                    w_outData &= "," & 0
                    '区分
                    w_outData &= "," & 0
                    '経過措置政令月
                    w_outData &= "," & 0
                    'H274
                    w_outData &= "," & OdbcRd("tb1_H274")
                    'H275
                    w_outData &= "," & OdbcRd("tb1_H275")
                    'H276
                    w_outData &= "," & OdbcRd("tb1_H276")
                    w_outData = CNM_CUT(w_outData)
                    sw2.WriteLine(w_outData)
                    OUTCNT += 1
                Loop
            End If
            sw2.Close()            'ファイルクローズ
            fileOpen = False        'クローズフラグ

        Catch ex As Exception
            Throw New Exception("基FD02526 " & ex.Message, ex)
        Finally
            If fileOpen Then sw2.Close()            'ファイルクローズ
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then File.Delete(pPATH) Else CHKCNT += OUTCNT '2016/01/08 タイトルのみの場合は削除する
            If OdbcRd IsNot Nothing Then OdbcRd.Dispose()
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Same flow again, for record code 02527 with columns H284 to H286.
    ''' </summary>
    Public Function 基FD02527(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RtnCode As Boolean = False
        Dim OdbcRd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim w_outData As String = ""
        Dim fileOpen As Boolean = False
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H284 As tb1_H284"
        strSQL &= ",tb1.H285 As tb1_H285"
        strSQL &= ",tb1.H286 As tb1_H286"
        strSQL &= " from 様式24H As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RtnCode = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw2 = New System.IO.StreamWriter(pPATH, True, enc)
        fileOpen = True            'ファイルオープン
        Try
            OUTCNT = 0
            OdbcRd = DBC.ExecuteSql2(strSQL)
            If OdbcRd.HasRows = True Then
                Do While OdbcRd.Read()
                    Dim w_tb1_年度 As Date = OdbcRd("tb1_年度")
                    Dim w_tb1_年度Wareki As String = OdbcRd("tb1_年度")
                    Dim w_tb1_都道府県番号 As String = OdbcRd("tb1_都道府県番号")
                    Dim w_古保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdbcRd("tb1_保険者番号"))
                    If w_古保険者番号 = "0" Then w_古保険者番号 = ""
                    '共通項目
                    Dim 共通項目 As String = Val(CStr(If(w_古保険者番号 <> "", w_古保険者番号, OdbcRd("tb1_保険者番号")))).ToString("000")
                    w_outData = ""
                    w_outData &= """" & "02527" & (w_tb1_年度).ToString("yyyy").Substring(2, 2) & Val(OdbcRd("tb1_都道府県番号")).ToString("00") & 共通項目 & """"
                    '区分
                    w_outData &= "," & 0
                    '区分
                    w_outData &= "," & 0
                    '経過措置政令月
                    w_outData &= "," & 0
                    'H284
                    w_outData &= "," & OdbcRd("tb1_H284")
                    'H285
                    w_outData &= "," & OdbcRd("tb1_H285")
                    'H286
                    w_outData &= "," & OdbcRd("tb1_H286")
                    w_outData = CNM_CUT(w_outData)
                    sw2.WriteLine(w_outData)
                    OUTCNT += 1
                Loop
            End If
            sw2.Close()            'ファイルクローズ
            fileOpen = False        'クローズフラグ

        Catch ex As Exception
            Throw New Exception("基FD02527 " & ex.Message, ex)
        Finally
            If fileOpen Then sw2.Close()            'ファイルクローズ
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then File.Delete(pPATH) Else CHKCNT += OUTCNT '2016/01/08 タイトルのみの場合は削除する
            If OdbcRd IsNot Nothing Then OdbcRd.Dispose()
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Same flow for record code 02528, but the query selects only H294 and H296.
    ''' </summary>
    Public Function 基FD02528(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RtnCode As Boolean = False
        Dim OdbcRd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim w_outData As String = ""
        Dim fileOpen As Boolean = False
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H294 As tb1_H294"
        strSQL &= ",tb1.H296 As tb1_H296"
        strSQL &= " from 様式24H As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RtnCode = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw2 = New System.IO.StreamWriter(pPATH, True, enc)
        fileOpen = True            'ファイルオープン
        Try
            OUTCNT = 0
            OdbcRd = DBC.ExecuteSql2(strSQL)
            If OdbcRd.HasRows = True Then
                Do While OdbcRd.Read()
                    Dim w_tb1_年度 As Date = OdbcRd("tb1_年度")
                    Dim w_tb1_年度Wareki As String = OdbcRd("tb1_年度")
                    Dim w_tb1_都道府県番号 As String = OdbcRd("tb1_都道府県番号")
                    Dim w_古保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdbcRd("tb1_保険者番号"))
                    If w_古保険者番号 = "0" Then w_古保険者番号 = ""
                    '共通項目
                    Dim 共通項目 As String = Val(CStr(If(w_古保険者番号 <> "", w_古保険者番号, OdbcRd("tb1_保険者番号")))).ToString("000")
                    w_outData = ""
                    ' The H295 position below is filled with a literal 0 because no H295 column is
                    ' read. This keeps six value fields after the key, as in the three methods
                    ' above.
                    w_outData &= """" & "02528" & (w_tb1_年度).ToString("yyyy").Substring(2, 2) & Val(OdbcRd("tb1_都道府県番号")).ToString("00") & 共通項目 & """"
                    '区分
                    w_outData &= "," & 0
                    '区分
                    w_outData &= "," & 0
                    '経過措置政令月
                    w_outData &= "," & 0
                    'H294
                    w_outData &= "," & OdbcRd("tb1_H294")
                    'H295
                    w_outData &= "," & 0
                    'H296
                    w_outData &= "," & OdbcRd("tb1_H296")
                    w_outData = CNM_CUT(w_outData)
                    sw2.WriteLine(w_outData)
                    OUTCNT += 1
                Loop
            End If
            sw2.Close()            'ファイルクローズ
            fileOpen = False        'クローズフラグ

        Catch ex As Exception
            Throw New Exception("基FD02528 " & ex.Message, ex)
        Finally
            If fileOpen Then sw2.Close()            'ファイルクローズ
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then File.Delete(pPATH) Else CHKCNT += OUTCNT '2016/01/08 タイトルのみの場合は削除する
            If OdbcRd IsNot Nothing Then OdbcRd.Dispose()
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Same flow for record code 02529, with the four columns H071 to H074.
    ''' </summary>
    Public Function 基FD02529(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RtnCode As Boolean = False
        Dim OdbcRd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim w_outData As String = ""
        Dim fileOpen As Boolean = False
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H071 As tb1_H071"
        strSQL &= ",tb1.H072 As tb1_H072"
        strSQL &= ",tb1.H073 As tb1_H073"
        strSQL &= ",tb1.H074 As tb1_H074"
        strSQL &= " from 様式24H As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RtnCode = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw2 = New System.IO.StreamWriter(pPATH, True, enc)
        fileOpen = True            'ファイルオープン
        Try
            OUTCNT = 0
            OdbcRd = DBC.ExecuteSql2(strSQL)
            If OdbcRd.HasRows = True Then
                Do While OdbcRd.Read()
                    Dim w_tb1_年度 As Date = OdbcRd("tb1_年度")
                    Dim w_tb1_年度Wareki As String = OdbcRd("tb1_年度")
                    Dim w_tb1_都道府県番号 As String = OdbcRd("tb1_都道府県番号")
                    Dim w_古保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdbcRd("tb1_保険者番号"))
                    If w_古保険者番号 = "0" Then w_古保険者番号 = ""
                    '共通項目
                    Dim 共通項目 As String = Val(CStr(If(w_古保険者番号 <> "", w_古保険者番号, OdbcRd("tb1_保険者番号")))).ToString("000")
                    w_outData = ""
                    ' Unlike 02525 to 02528, this line has no three leading zero fields. The four
                    ' values follow the key directly, so each line has five fields.
                    w_outData &= """" & "02529" & (w_tb1_年度).ToString("yyyy").Substring(2, 2) & Val(OdbcRd("tb1_都道府県番号")).ToString("00") & 共通項目 & """"
                    'H071
                    w_outData &= "," & OdbcRd("tb1_H071")
                    'H072
                    w_outData &= "," & OdbcRd("tb1_H072")
                    'H073
                    w_outData &= "," & OdbcRd("tb1_H073")
                    'H074
                    w_outData &= "," & OdbcRd("tb1_H074")
                    w_outData = CNM_CUT(w_outData)
                    sw2.WriteLine(w_outData)
                    OUTCNT += 1
                Loop
            End If
            sw2.Close()            'ファイルクローズ
            fileOpen = False        'クローズフラグ

        Catch ex As Exception
            Throw New Exception("基FD02529 " & ex.Message, ex)
        Finally
            If fileOpen Then sw2.Close()            'ファイルクローズ
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then File.Delete(pPATH) Else CHKCNT += OUTCNT '2016/01/08 タイトルのみの場合は削除する
            If OdbcRd IsNot Nothing Then OdbcRd.Dispose()
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Same flow for record code 02530, with columns H171 to H173.
    ''' </summary>
    Public Function 基FD02530(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RtnCode As Boolean = False
        Dim OdbcRd As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim w_outData As String = ""
        Dim fileOpen As Boolean = False
        strSQL = "select "
        strSQL &= " tb1.年度 As tb1_年度"
        strSQL &= ",tb1.都道府県番号 As tb1_都道府県番号"
        strSQL &= ",tb1.保険者番号 As tb1_保険者番号"
        strSQL &= ",tb1.H171 As tb1_H171"
        strSQL &= ",tb1.H172 As tb1_H172"
        strSQL &= ",tb1.H173 As tb1_H173"
        strSQL &= " from 様式24H As tb1 "
        strSQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "' " & "  and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & "  " & " and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        strSQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "

        RtnCode = False
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw2 = New System.IO.StreamWriter(pPATH, True, enc)
        fileOpen = True            'ファイルオープン
        Try
            OUTCNT = 0
            OdbcRd = DBC.ExecuteSql2(strSQL)
            If OdbcRd.HasRows = True Then
                Do While OdbcRd.Read()
                    Dim w_tb1_年度 As Date = OdbcRd("tb1_年度")
                    Dim w_tb1_年度Wareki As String = OdbcRd("tb1_年度")
                    Dim w_tb1_都道府県番号 As String = OdbcRd("tb1_都道府県番号")
                    Dim w_古保険者番号 As String = Refer("保険者マスタ", "OLDHCD", "HCD=" & OdbcRd("tb1_保険者番号"))
                    If w_古保険者番号 = "0" Then w_古保険者番号 = ""
                    '共通項目
                    Dim 共通項目 As String = Val(CStr(If(w_古保険者番号 <> "", w_古保険者番号, OdbcRd("tb1_保険者番号")))).ToString("000")
                    w_outData = ""
                    ' As in 02529, the values follow the key with no zero fields, giving four
                    ' fields per line.
                    w_outData &= """" & "02530" & (w_tb1_年度).ToString("yyyy").Substring(2, 2) & Val(OdbcRd("tb1_都道府県番号")).ToString("00") & 共通項目 & """"
                    'H171
                    w_outData &= "," & OdbcRd("tb1_H171")
                    'H172
                    w_outData &= "," & OdbcRd("tb1_H172")
                    'H173
                    w_outData &= "," & OdbcRd("tb1_H173")
                    w_outData = CNM_CUT(w_outData)
                    sw2.WriteLine(w_outData)
                    OUTCNT += 1
                Loop
            End If
            sw2.Close()            'ファイルクローズ
            fileOpen = False        'クローズフラグ

        Catch ex As Exception
            Throw New Exception("基FD02530 " & ex.Message, ex)
        Finally
            If fileOpen Then sw2.Close()            'ファイルクローズ
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then File.Delete(pPATH) Else CHKCNT += OUTCNT '2016/01/08 タイトルのみの場合は削除する
            If OdbcRd IsNot Nothing Then OdbcRd.Dispose()
        End Try
        Return True

    End Function
End Class
