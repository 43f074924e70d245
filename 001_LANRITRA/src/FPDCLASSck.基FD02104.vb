' Builds fixed-format CSV export records from the 様式2H table, one method per record type (02104 to
' 02108). Each method selects the rows for one year, prefecture number and insurer number, and
' writes one line per row to pPATH in code page 932, appending to any lines already there. Each
' line starts with a quoted key: the record type, the two-digit year, the two-digit prefecture
' code and an insurer code of at least three digits. That code comes from Refer on 保険者マスタ, or from
' the row itself when Refer gives nothing. The methods share the class-level counters OUTCNT
' (lines written by the current call) and CHKCNT (running total across calls), so calls must run
' one at a time. An empty output file is removed afterwards.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports System.Reflection.MethodBase


Partial Public Class FPDCLASSck

    ''' <summary>
    ''' Writes record type 02104 lines from columns H023 to H030 and H041, with two constant zero
    ''' fields after the key. It returns True on every normal exit, and any failure inside the Try
    ''' is rethrown with the method name prefixed.
    ''' </summary>
    Public Function 基FD02104(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As OdbcDataReader = Nothing
        Dim WK_SQL As String
        Dim WK_STR As String = ""
        Dim WW_年度 As Date
        Dim WW_str As String
        Dim WW_TEXT As String = ""
        Dim WW_HCD As String
        Dim WK_FILE_OPEN_FLG As Boolean = False

        ' Each column is aliased with a tb1_ prefix, and the loop below reads values only by those
        ' alias names, so the aliases and the RS(...) lookups must change together.
        WK_SQL = "select "
        WK_SQL &= " tb1.年度 As tb1_年度"       'char,6   NO:0　 INSERT
        WK_SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"    'char,2   NO:1　 INSERT
        WK_SQL &= ",tb1.保険者番号 As tb1_保険者番号"      'char,8   NO:2　 INSERT
        WK_SQL &= ",tb1.H023 As tb1_H023"              'char,10  NO:22　INSERT
        WK_SQL &= ",tb1.H024 As tb1_H024"              'char,10  NO:23　INSERT
        WK_SQL &= ",tb1.H025 As tb1_H025"              'char,10  NO:24　INSERT
        WK_SQL &= ",tb1.H026 As tb1_H026"              'char,10  NO:25　INSERT
        WK_SQL &= ",tb1.H027 As tb1_H027"              'char,10  NO:26　INSERT
        WK_SQL &= ",tb1.H028 As tb1_H028"              'char,10  NO:27　INSERT
        WK_SQL &= ",tb1.H029 As tb1_H029"              'char,10  NO:28　INSERT
        WK_SQL &= ",tb1.H030 As tb1_H030"              'char,10  NO:29　INSERT
        WK_SQL &= ",tb1.H041 As tb1_H041"              'char,10  NO:40　INSERT

        WK_SQL &= " from 様式2H As tb1 "

        ' Single quotes in the year are doubled so that the value stays inside its string literal.
        WK_SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        ' Val keeps only the leading number: "0013" becomes 13, and text with no leading digits
        ' becomes 0. The prefecture and insurer numbers are therefore compared as plain numbers,
        ' without quotes.
        WK_SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        WK_SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        WK_SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD02104 = False

        ' Code page 932 is the Shift-JIS code page, so each output line is encoded in Shift-JIS
        ' rather than UTF-8.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' The second argument True opens the file in append mode and creates it if it is missing.
        ' The writer is opened before the Try, so if opening fails, the exception leaves the
        ' method without going through the Finally block.
        Dim sw As New StreamWriter(pPATH, True, enc)   'FileStream使用 オープンのみ

        ' This flag tells the Finally block whether the writer still needs closing. It becomes
        ' False only after the normal close below.
        WK_FILE_OPEN_FLG = True

        Try

            ' The count is reset before the query, so a failed query or an empty result leaves
            ' OUTCNT at 0 for the Finally block.
            OUTCNT = 0
            RS = DBC.ExecuteSql2(WK_SQL)

            ' With no rows, nothing is written and the still-empty file is deleted in the Finally
            ' block.
            If RS.HasRows Then
                While RS.Read
                    '-- VL文字変換
                    WW_年度 = RS("tb1_年度")
                    WW_str = RS("tb1_年度")
                    WW_str = RS("tb1_都道府県番号")
                    ' The Refer result is used as the insurer code unless it is "0" or empty, in
                    ' which case the row's own 保険者番号 is used.
                    WW_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If WW_HCD = "0" Then
                        WW_HCD = ""
                    End If
                    Dim WK_HCD As String
                    ' Both branches pad to three digits without truncating: "12" gives "012",
                    ' while 1234 stays "1234".
                    If WW_HCD <> "" Then
                        WK_HCD = Val(WW_HCD).ToString("000")
                    Else
                        WK_HCD = Val(CStr(RS("tb1_保険者番号"))).ToString("000")
                    End If

                    '出力エリアに値を移送する
                    WW_TEXT = ""
                    ' The key is a single quoted field made of the record type, year, prefecture
                    ' and insurer code. For a 2021 date, prefecture "7" and insurer "12", this
                    ' gives "021042107012", and the comma that closes it comes next.
                    WW_TEXT &= """" & "02104"   'レコード区分
                    ' The two-digit year comes from the last two characters of the four-digit
                    ' year, so 2021 gives "21".
                    WW_TEXT &= WW_年度.ToString("yyyy").Substring(2, 2)          'データ年度
                    ' The prefecture number is padded to two digits, so "7" gives "07".
                    WW_TEXT &= Val(RS("tb1_都道府県番号")).ToString("00")   '都道府県コード
                    WW_TEXT &= WK_HCD             '保険者番号
                    WW_TEXT &= """" & ","       'レセプト番号
                    ' Two zero fields follow the key, making the line begin "021042107012",0,0
                    ' before the amounts.
                    WW_TEXT &= 0       '枝番
                    WW_TEXT &= "," & 0

                    ' Amounts are appended exactly as the reader returns them, with no quoting or
                    ' formatting.
                    WW_TEXT &= "," & RS("tb1_H023")
                    WW_TEXT &= "," & RS("tb1_H024")
                    WW_TEXT &= "," & RS("tb1_H025")      '国庫（補助）負担金
                    WW_TEXT &= "," & RS("tb1_H026")      '都道府県（補助）負担金
                    WW_TEXT &= "," & RS("tb1_H027")      '被保険者など負担金（定率国保負担金および特例調整分を除く）
                    WW_TEXT &= "," & RS("tb1_H028")      '　　標準負担基準額の調整に係る被保険者など負担金
                    WW_TEXT &= "," & RS("tb1_H029")      '　　１０月からの者医療給付分在宅患者負担相当額を除く調整額
                    WW_TEXT &= "," & RS("tb1_H030")        '国庫負担金精算額
                    WW_TEXT &= "," & RS("tb1_H041")        '繰越金

                    ' Each line goes through CNM_CUT before it is written. OUTCNT is only
                    ' incremented after the write succeeds.
                    sw.WriteLine(CNM_CUT(WW_TEXT))   'ADD 2022/09/13 
                    OUTCNT = OUTCNT + 1
                End While
            End If
            ' The writer is closed and the flag cleared before the reader is closed. That way a
            ' failure in RS.Close does not make the Finally block close the writer a second time.
            sw.Close()
            WK_FILE_OPEN_FLG = False
            RS.Close()

        Catch ex As Exception
            ' The original exception stays attached as the inner exception, and the method name is
            ' put in front of its message.
            Throw New Exception("基FD02104 " & ex.Message, ex)
        Finally
            ' This close runs only when the Try block failed before its own close.
            If WK_FILE_OPEN_FLG = True Then sw.Close()
            ' The file at pPATH is deleted only while it is empty, so records that earlier calls
            ' appended to it stay. OUTCNT is reset to 0 before the query, so a failing query also
            ' deletes an empty file.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                ' Lines from every call that wrote something are added to CHKCNT, so the total
                ' covers all calls that share this object.
                CHKCNT = CHKCNT + OUTCNT
            End If
            ' The reader is disposed here even when the query or the loop failed.
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD02104 = True
        ' This line is reached only when no exception was raised, so a normal return always gives
        ' True.
        Exit Function

    End Function

    ''' <summary>
    ''' Writes record type 02105 lines from the A-suffixed columns H023A to H026A. The key, the two
    ''' zero fields and the file handling are the same as in 基FD02104.
    ''' </summary>
    Public Function 基FD02105(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As OdbcDataReader = Nothing
        Dim WK_SQL As String
        Dim WK_STR As String = ""
        Dim WW_年度 As Date
        Dim WW_str As String
        Dim WW_TEXT As String = ""
        Dim WW_HCD As String
        Dim WK_FILE_OPEN_FLG As Boolean = False

        WK_SQL = "select "
        WK_SQL &= " tb1.年度 As tb1_年度"       'char,6   NO:0　 INSERT
        WK_SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"    'char,2   NO:1　 INSERT
        WK_SQL &= ",tb1.保険者番号 As tb1_保険者番号"      'char,8   NO:2　 INSERT
        ' These four A columns are read by alias in the loop, one comma-separated field each.
        WK_SQL &= ",tb1.H023A As tb1_H023A"              'char,10  NO:22　INSERT
        WK_SQL &= ",tb1.H024A As tb1_H024A"              'char,10  NO:23　INSERT
        WK_SQL &= ",tb1.H025A As tb1_H025A"              'char,10  NO:24　INSERT
        WK_SQL &= ",tb1.H026A As tb1_H026A"              'char,10  NO:25　INSERT

        WK_SQL &= " from 様式2H As tb1 "

        WK_SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        WK_SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        WK_SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        WK_SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD02105 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)   'FileStream使用 オープンのみ

        WK_FILE_OPEN_FLG = True

        Try

            OUTCNT = 0
            RS = DBC.ExecuteSql2(WK_SQL)

            If RS.HasRows Then
                While RS.Read
                    '-- VL文字変換
                    WW_年度 = RS("tb1_年度")
                    WW_str = RS("tb1_年度")
                    WW_str = RS("tb1_都道府県番号")
                    WW_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If WW_HCD = "0" Then
                        WW_HCD = ""
                    End If
                    Dim WK_HCD As String
                    If WW_HCD <> "" Then
                        WK_HCD = Val(WW_HCD).ToString("000")
                    Else
                        WK_HCD = Val(CStr(RS("tb1_保険者番号"))).ToString("000")
                    End If

                    '出力エリアに値を移送する
                    WW_TEXT = ""
                    ' Only the record type in the key differs from 基FD02104, so for the same row
                    ' the key reads "021052107012".
                    WW_TEXT &= """" & "02105"   'レコード区分
                    WW_TEXT &= WW_年度.ToString("yyyy").Substring(2, 2)          'データ年度
                    WW_TEXT &= Val(RS("tb1_都道府県番号")).ToString("00")   '都道府県コード
                    WW_TEXT &= WK_HCD             '保険者番号
                    WW_TEXT &= """" & ","       'レセプト番号
                    WW_TEXT &= 0       '枝番
                    WW_TEXT &= "," & 0

                    ' The four amounts follow the two zero fields in the order they are selected.
                    WW_TEXT &= "," & RS("tb1_H023A")
                    WW_TEXT &= "," & RS("tb1_H024A")
                    WW_TEXT &= "," & RS("tb1_H025A")
                    WW_TEXT &= "," & RS("tb1_H026A")

                    sw.WriteLine(CNM_CUT(WW_TEXT))   'ADD 2022/09/13 
                    OUTCNT = OUTCNT + 1
                End While
            End If
            sw.Close()
            WK_FILE_OPEN_FLG = False
            RS.Close()

        Catch ex As Exception
            Throw New Exception("基FD02105 " & ex.Message, ex)
        Finally
            ' The writer is left open only when the Try block failed before its own close.
            If WK_FILE_OPEN_FLG = True Then sw.Close()
            ' Same rule as in 基FD02104: only an empty file is deleted, so earlier lines stay.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD02105 = True
        Exit Function

    End Function

    ''' <summary>
    ''' Writes record type 02106 lines from the B-suffixed columns H023B to H026B, using the same
    ''' key, zero fields and file handling as 基FD02104.
    ''' </summary>
    Public Function 基FD02106(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As OdbcDataReader = Nothing
        Dim WK_SQL As String
        Dim WK_STR As String = ""
        Dim WW_年度 As Date
        Dim WW_str As String
        Dim WW_TEXT As String = ""
        Dim WW_HCD As String
        Dim WK_FILE_OPEN_FLG As Boolean = False

        WK_SQL = "select "
        WK_SQL &= " tb1.年度 As tb1_年度"       'char,6   NO:0　 INSERT
        WK_SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"    'char,2   NO:1　 INSERT
        WK_SQL &= ",tb1.保険者番号 As tb1_保険者番号"      'char,8   NO:2　 INSERT
        ' Each B column is read by its tb1_ alias in the loop below.
        WK_SQL &= ",tb1.H023B As tb1_H023B"              'char,10  NO:22　INSERT
        WK_SQL &= ",tb1.H024B As tb1_H024B"              'char,10  NO:23　INSERT
        WK_SQL &= ",tb1.H025B As tb1_H025B"              'char,10  NO:24　INSERT
        WK_SQL &= ",tb1.H026B As tb1_H026B"              'char,10  NO:25　INSERT

        WK_SQL &= " from 様式2H As tb1 "

        WK_SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        WK_SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        WK_SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        WK_SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD02106 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)   'FileStream使用 オープンのみ

        WK_FILE_OPEN_FLG = True

        Try

            OUTCNT = 0
            RS = DBC.ExecuteSql2(WK_SQL)

            If RS.HasRows Then
                While RS.Read
                    '-- VL文字変換
                    WW_年度 = RS("tb1_年度")
                    WW_str = RS("tb1_年度")
                    WW_str = RS("tb1_都道府県番号")
                    WW_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If WW_HCD = "0" Then
                        WW_HCD = ""
                    End If
                    Dim WK_HCD As String
                    If WW_HCD <> "" Then
                        WK_HCD = Val(WW_HCD).ToString("000")
                    Else
                        WK_HCD = Val(CStr(RS("tb1_保険者番号"))).ToString("000")
                    End If

                    '出力エリアに値を移送する
                    WW_TEXT = ""
                    ' With record type 02106, the example key becomes "021062107012".
                    WW_TEXT &= """" & "02106"   'レコード区分
                    WW_TEXT &= WW_年度.ToString("yyyy").Substring(2, 2)          'データ年度
                    WW_TEXT &= Val(RS("tb1_都道府県番号")).ToString("00")   '都道府県コード
                    WW_TEXT &= WK_HCD             '保険者番号
                    WW_TEXT &= """" & ","       'レセプト番号
                    WW_TEXT &= 0       '枝番
                    WW_TEXT &= "," & 0

                    ' These four amounts appear in the same order as they are selected.
                    WW_TEXT &= "," & RS("tb1_H023B")
                    WW_TEXT &= "," & RS("tb1_H024B")
                    WW_TEXT &= "," & RS("tb1_H025B")
                    WW_TEXT &= "," & RS("tb1_H026B")

                    sw.WriteLine(CNM_CUT(WW_TEXT))   'ADD 2022/09/13 
                    OUTCNT = OUTCNT + 1
                End While
            End If
            sw.Close()
            WK_FILE_OPEN_FLG = False
            RS.Close()

        Catch ex As Exception
            Throw New Exception("基FD02106 " & ex.Message, ex)
        Finally
            If WK_FILE_OPEN_FLG = True Then sw.Close()
            ' Same rule as in 基FD02104: only an empty file is deleted, so earlier lines stay.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD02106 = True
        Exit Function

    End Function

    ''' <summary>
    ''' Writes record type 02107 lines from columns H056 to H060. Unlike 02104 to 02106, no zero
    ''' fields follow the key.
    ''' </summary>
    Public Function 基FD02107(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As OdbcDataReader = Nothing
        Dim WK_SQL As String
        Dim WK_STR As String = ""
        Dim WW_年度 As Date
        Dim WW_str As String
        Dim WW_TEXT As String = ""
        Dim WW_HCD As String
        Dim WK_FILE_OPEN_FLG As Boolean = False

        WK_SQL = "select "
        WK_SQL &= " tb1.年度 As tb1_年度"       'char,6   NO:0　 INSERT
        WK_SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"    'char,2   NO:1　 INSERT
        WK_SQL &= ",tb1.保険者番号 As tb1_保険者番号"      'char,8   NO:2　 INSERT
        ' Five amount columns are selected here, and each one becomes one field after the key.
        WK_SQL &= ",tb1.H056 As tb1_H056"              'char,10  NO:22　INSERT
        WK_SQL &= ",tb1.H057 As tb1_H057"              'char,10  NO:23　INSERT
        WK_SQL &= ",tb1.H058 As tb1_H058"              'char,10  NO:24　INSERT
        WK_SQL &= ",tb1.H059 As tb1_H059"              'char,10  NO:25　INSERT
        WK_SQL &= ",tb1.H060 As tb1_H060"              'char,10  NO:26　INSERT

        WK_SQL &= " from 様式2H As tb1 "

        WK_SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        WK_SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        WK_SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        WK_SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD02107 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)   'FileStream使用 オープンのみ

        WK_FILE_OPEN_FLG = True

        Try

            OUTCNT = 0
            RS = DBC.ExecuteSql2(WK_SQL)

            If RS.HasRows Then
                While RS.Read
                    '-- VL文字変換
                    WW_年度 = RS("tb1_年度")
                    WW_str = RS("tb1_年度")
                    WW_str = RS("tb1_都道府県番号")
                    WW_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If WW_HCD = "0" Then
                        WW_HCD = ""
                    End If
                    Dim WK_HCD As String
                    If WW_HCD <> "" Then
                        WK_HCD = Val(WW_HCD).ToString("000")
                    Else
                        WK_HCD = Val(CStr(RS("tb1_保険者番号"))).ToString("000")
                    End If

                    '出力エリアに値を移送する
                    WW_TEXT = ""
                    WW_TEXT &= """" & "02107"   'レコード区分
                    WW_TEXT &= WW_年度.ToString("yyyy").Substring(2, 2)          'データ年度
                    WW_TEXT &= Val(RS("tb1_都道府県番号")).ToString("00")   '都道府県コード
                    WW_TEXT &= WK_HCD             '保険者番号
                    ' The quote is closed right after the insurer code, and no comma or zero
                    ' fields are added. For the example row the line begins "021072107012" and the
                    ' first amount follows directly after a comma.
                    WW_TEXT &= """"

                    ' The amounts are written unchanged and in the order they are selected.
                    WW_TEXT &= "," & RS("tb1_H056")
                    WW_TEXT &= "," & RS("tb1_H057")
                    WW_TEXT &= "," & RS("tb1_H058")
                    WW_TEXT &= "," & RS("tb1_H059")
                    WW_TEXT &= "," & RS("tb1_H060")

                    sw.WriteLine(CNM_CUT(WW_TEXT))   'ADD 2022/09/13 
                    OUTCNT = OUTCNT + 1
                End While
            End If
            sw.Close()
            WK_FILE_OPEN_FLG = False
            RS.Close()

        Catch ex As Exception
            Throw New Exception("基FD02107 " & ex.Message, ex)
        Finally
            ' This close runs only when an exception skipped the writer's normal close.
            If WK_FILE_OPEN_FLG = True Then sw.Close()
            ' Same rule as in 基FD02104: only an empty file is deleted, so earlier lines stay.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD02107 = True
        Exit Function

    End Function

    ''' <summary>
    ''' Writes record type 02108 lines from H071 and H078 to H080, with no zero fields after the
    ''' key. The last three values are cut to whole numbers.
    ''' </summary>
    Public Function 基FD02108(pPATH As String, pﾈﾝﾄﾞ As String, pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As String, pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As String) As Boolean
        Dim RS As OdbcDataReader = Nothing
        Dim WK_SQL As String
        Dim WK_STR As String = ""
        Dim WW_年度 As Date
        Dim WW_str As String
        Dim WW_TEXT As String = ""
        Dim WW_HCD As String
        Dim WK_FILE_OPEN_FLG As Boolean = False

        WK_SQL = "select "
        WK_SQL &= " tb1.年度 As tb1_年度"       'char,6   NO:0　 INSERT
        WK_SQL &= ",tb1.都道府県番号 As tb1_都道府県番号"    'char,2   NO:1　 INSERT
        WK_SQL &= ",tb1.保険者番号 As tb1_保険者番号"      'char,8   NO:2　 INSERT
        ' H071 is written as read, while the three columns after it are passed through Fix in the
        ' loop.
        WK_SQL &= ",tb1.H071 As tb1_H071"              'char,10  NO:22　INSERT
        WK_SQL &= ",tb1.H078 As tb1_H078"              'char,10  NO:23　INSERT
        WK_SQL &= ",tb1.H079 As tb1_H079"              'char,10  NO:24　INSERT
        WK_SQL &= ",tb1.H080 As tb1_H080"              'char,10  NO:25　INSERT

        WK_SQL &= " from 様式2H As tb1 "

        WK_SQL &= "  where tb1.年度='" & Replace(pﾈﾝﾄﾞ, "'", "''") & "'"
        WK_SQL &= "   and   tb1.都道府県番号=" & Val(pﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        WK_SQL &= "   and   tb1.保険者番号=" & Val(pﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        WK_SQL &= " ORDER BY 年度 ASC , 都道府県番号 ASC , 保険者番号 ASC "
        基FD02108 = False

        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim sw As New StreamWriter(pPATH, True, enc)   'FileStream使用 オープンのみ

        WK_FILE_OPEN_FLG = True

        Try

            OUTCNT = 0
            RS = DBC.ExecuteSql2(WK_SQL)

            If RS.HasRows Then
                While RS.Read
                    '-- VL文字変換
                    WW_年度 = RS("tb1_年度")
                    WW_str = RS("tb1_年度")
                    WW_str = RS("tb1_都道府県番号")
                    WW_HCD = Refer("保険者マスタ", "OLDHCD", "HCD=" & RS("tb1_保険者番号"))
                    If WW_HCD = "0" Then
                        WW_HCD = ""
                    End If
                    Dim WK_HCD As String
                    If WW_HCD <> "" Then
                        WK_HCD = Val(WW_HCD).ToString("000")
                    Else
                        WK_HCD = Val(CStr(RS("tb1_保険者番号"))).ToString("000")
                    End If

                    '出力エリアに値を移送する
                    WW_TEXT = ""
                    ' The key layout matches 02107, so the example line begins "021082107012".
                    WW_TEXT &= """" & "02108"   'レコード区分
                    WW_TEXT &= WW_年度.ToString("yyyy").Substring(2, 2)          'データ年度
                    WW_TEXT &= Val(RS("tb1_都道府県番号")).ToString("00")   '都道府県コード
                    WW_TEXT &= WK_HCD             '保険者番号
                    WW_TEXT &= """"

                    ' This amount is copied unchanged, with no Fix applied.
                    WW_TEXT &= "," & RS("tb1_H071")  '医療給付分に必要な額
                    ' Fix drops the fractional part, rounding toward zero, so 123.9 becomes 123
                    ' and -2.5 becomes -2.
                    WW_TEXT &= "," & Fix(RS("tb1_H078")) '　　　１．２．３月に市町村へ支出する額
                    WW_TEXT &= "," & Fix(RS("tb1_H079")) '　　　４．５月に市町村へ支出する額
                    WW_TEXT &= "," & Fix(RS("tb1_H080"))         '　　　６月に市町村へ支出する額

                    sw.WriteLine(CNM_CUT(WW_TEXT))   'ADD 2022/09/13 
                    OUTCNT = OUTCNT + 1
                End While
            End If
            sw.Close()
            WK_FILE_OPEN_FLG = False
            RS.Close()

        Catch ex As Exception
            Throw New Exception("基FD02108 " & ex.Message, ex)
        Finally
            ' The writer is closed here only if the Try block did not reach its own close.
            If WK_FILE_OPEN_FLG = True Then sw.Close()
            ' Same rule as in 基FD02104: only an empty file is deleted, so earlier lines stay.
            If OUTCNT = 0 And File.Exists(pPATH) = True AndAlso New FileInfo(pPATH).Length = 0 Then
                System.IO.File.Delete(pPATH)
            Else
                CHKCNT = CHKCNT + OUTCNT
            End If
            If RS IsNot Nothing Then RS.Dispose()
        End Try
        基FD02108 = True
        Exit Function

    End Function
End Class
