' Lets the user pick a report form, writes its CSV into a fresh folder under the WorkPath setting
' and sends it back as a download over two Button3 postbacks. CSVFILE_NAME_SET puts the form key,
' file name and form name into hidden fields and sets 処理 to "出力処理". The next Button3 postback runs
' CSV出力処理, which writes the file, stores its name and path in DWNAME/DWPATH and sets 処理 to
' "ダウンロード". The postback after that sends the file, once IsInWorkPath has checked the path. Other
' helpers show a status label read from the log table, record checkbox selections in
' Session("PriSel") and compute a lock flag stored in Session("Param"). Errors go back either
' through the MSG_STR/MSG_KBN pair or as a startup alert.
Imports Common
Imports System.Drawing
Imports System.Web
Imports System.IO
Imports System
Imports Microsoft.Reporting.WebForms
Imports System.Data.Odbc
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基menu1
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Walks the tree depth-first and adds each control before its descendants, leaving TopControl
    ''' itself out. For a top control with children A (which holds A1) and B, the result is A, A1,
    ''' B. Recursion depth equals nesting depth.
    ''' </summary>
    Public Function GetAllControlls(TopControl As Control) As List(Of Control)

        Dim rtnControl As New List(Of Control)
        For Each wControl As Control In TopControl.Controls
            rtnControl.Add(wControl)
            rtnControl.AddRange(GetAllControlls(wControl))
        Next
        Return rtnControl
    End Function
    ''' <summary>
    ''' pName and pTitle are placed unescaped inside single-quoted script literals, so callers must
    ''' pass values without apostrophes. Every call uses the empty key with the same type, so
    ''' ScriptManager keeps only the first registration in a request.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        System.Web.UI.ScriptManager.RegisterStartupScript(Me, Me.GetType, "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub
    ''' <summary>
    ''' pMsg2 loses CR, LF and both quote characters so it stays a one-line single-quoted literal.
    ''' pMsg1 is not cleaned and also serves as the script key, so each distinct pMsg1 alerts at
    ''' most once per request. The VB text "\n" reaches the script as an escape, so the alert breaks
    ''' the line there. For example, ("SysLock_Get", "a'b" + CRLF + "c") becomes
    ''' alert('SysLock_Get\nabc').
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        'クライアントボックスへ表示
        pMsg2 = pMsg2.Replace(Chr(&HD), "").Replace(Chr(&HA), "").Replace("'", "").Replace("""", "")
        System.Web.UI.ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub

    ''' <summary>
    ''' Arms the export for the next Button3 postback and returns True once the fields are set. The
    ''' assignments and the cm.Refer call come before the Try, so an exception from them reaches the
    ''' caller rather than MSG_STR.
    ''' </summary>
    Private Function CSVFILE_NAME_SET(ByVal 複数様式 As String, ByVal SET表識別 As String, ByVal 様式名 As String, ByVal ファイル名 As String) As Boolean

        Dim dbprint As New OdbcDbIf
        Dim dbOpen As Boolean = False
        Dim masterno As String = ""
        Dim 帳票名 As String = ""
        Dim 様式名称 As String = ""

        ' The session values are copied into hidden fields; the Button3 postback's export
        ' takes them from the session again, not from the posted form.
        CSVFILE_NAME_SET = False
        userid.Value = guserid
        menu.Value = gmenu
        年度_SV.Value = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        TCD_SV.Value = CStr(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        HCD_SV.Value = CStr(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' The condition is built from the same two numbers written to TCD_SV and HCD_SV, so the
        ' three fields stay consistent. The numbers are inserted without quotes.
        HNM_SV.Value = cm.Refer("保険者マスタ", "HNM",
                                "TCD = " & CStr(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) &
                                " AND HCD = " & CStr(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ), "")

        Try

            dbOpen = True
            様式名称 = 様式名
            帳票名 = ファイル名

            様式.Value = SET表識別
            ' Becomes the download name. CSV出力処理 strips any directory part with Path.GetFileName
            ' before building paths from it.
            CSV.Value = 帳票名
            Me.様式名称.Value = 様式名称

            ' Button3_Click only generates the file when it sees exactly this value.
            Me.処理.Value = "出力処理"
            CSVFILE_NAME_SET = True

        Catch ex As Exception
            ' MSG_STR with MSG_KBN "1" is the same error pair that the other failure paths in this
            ' page set.
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            CSVFILE_NAME_SET = False
        Finally
        End Try


    End Function

    'CSVファイルの保存
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Button3 acts as a two-step cycle driven by 処理. "出力処理" (set by CSVFILE_NAME_SET) builds
        ' the CSV, which sets "ダウンロード" so the next postback sends the file. The answer to that
        ' postback is the file, so the page script clears 処理 in the browser once it has clicked.
        If 処理.Value = "ダウンロード" Then
            処理.Value = ""

            ' The values are copied before the fields are cleared, so a repeated click or a failed
            ' send cannot resend a stale path.
            Dim strDWNAME As String = DWNAME.Value
            Dim strDWPATH As String = DWPATH.Value
            ' Saved so the Catch can restore the page encoding after the response was switched to
            ' shift_jis.
            Dim encSV As System.Text.Encoding = Response.ContentEncoding

            Try

                DWNAME.Value = ""
                DWPATH.Value = ""

                ' DWPATH comes back from a hidden field, so it must resolve under WorkPath before
                ' any file is sent. A path outside it throws, and the Catch below reports the
                ' failure.
                If Not IsInWorkPath(strDWPATH) Then
                    Throw New UnauthorizedAccessException()
                End If

                'ダウンロード開始
                With HttpContext.Current.Response
                    ' Clear drops any page output buffered so far, so only the file bytes follow
                    ' the headers.
                    .Clear()
                    .Buffer = True
                    .ContentType = "application/octet-stream"
                    .ContentEncoding = System.Text.Encoding.GetEncoding("shift_jis")
                    ' HttpUtility.UrlEncode uses UTF-8 and turns spaces into '+', so a name with
                    ' spaces arrives with plus signs.
                    .AddHeader("content-disposition", "attachment; filename=" &
                                                      HttpUtility.UrlEncode(strDWNAME))

                    ' TransmitFile streams the file from disk without reading it into memory.
                    ' Nothing here deletes the file or its folder afterwards.
                    .TransmitFile(strDWPATH)
                    .Flush()

                    ' SuppressContent stops the page's normal rendering from being appended to the
                    ' file body.
                    .SuppressContent = True
                End With


            Catch ex As Exception
                ' Clear and ClearHeaders remove the attachment header and octet-stream type so the
                ' page renders normally with the message. Exit Sub skips the 出力処理 check.
                Response.Clear()
                Response.ClearHeaders()
                Response.ContentType = "text/html"
                Response.ContentEncoding = encSV
                MSG_STR.Value = "ダウンロードファイルの送信に失敗しました。" & vbCrLf & vbCrLf & ex.Message
                MSG_KBN.Value = "1"
                Exit Sub
            End Try
        End If

        ' In the first step the file is generated; on success CSV出力処理 leaves 処理 as "ダウンロード" for
        ' the next click. 様式名称.Value is used only in the log text.
        If 処理.Value = "出力処理" Then
            処理.Value = ""

            CSV出力処理(Mn.複保F, 様式名称.Value)
            実行中.Hide()
            Exit Sub

        Else
            処理.Value = ""
        End If


    End Sub
    ''' <summary>
    ''' The separator is appended before normalising, so the prefix test needs a directory boundary.
    ''' With WorkPath "C:\work", the base becomes "C:\work\", which "C:\work2\a.csv" does not match.
    ''' GetFullPath also resolves "..\" parts before comparing, and the comparison ignores case to
    ''' match Windows paths. An empty or invalid pPath makes GetFullPath throw, which the caller's
    ''' Catch reports.
    ''' </summary>
    Private Function IsInWorkPath(ByVal pPath As String) As Boolean
        Dim wBase As String = Path.GetFullPath(System.Configuration.ConfigurationManager.AppSettings("WorkPath") & Path.DirectorySeparatorChar)
        Dim wFull As String = Path.GetFullPath(pPath)
        Return wFull.StartsWith(wBase, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Writes the selected form's CSV into a new folder and arms the download. It returns True only
    ''' when a writer ran and CHKCNT is non-zero afterwards.
    ''' </summary>
    Private Function CSV出力処理(ByVal 複数保険者 As Integer, ByVal 様式名 As String) As Boolean
        Dim 年度 As String = ""
        Dim 都道府県番号 As String = ""
        Dim 保険者番号 As String = ""
        Dim WW保険者番号 As String = ""

        Dim pCSV As New CSVCLASS
        Dim CSV_FLG As Boolean = False
        Dim TRAN_FLG As Boolean = False

        CSV出力処理 = False
        ' Keeps only the file name, so a posted value such as "..\..\x.csv" becomes "x.csv" and
        ' every Path.Combine below stays inside the new folder.
        CSV.Value = Path.GetFileName(CSV.Value)
        年度 = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        都道府県番号 = CStr(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        保険者番号 = CStr(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        Dim Workpath As String = System.Configuration.ConfigurationManager.AppSettings("WorkPath")
        ' The folder name is OUT_ followed by the two numbers, the date as yyyyMMdd, "_", the time
        ' as HHmmss and three milliseconds digits. Each run therefore gets its own folder, and
        ' equal file names from separate runs do not overwrite each other.
        Dim strFILE As String = "OUT_" & 都道府県番号 & 保険者番号 & "_" &
            Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmss") &
            Date.Now.Millisecond.ToString("000")

        Try

            pCSV.Open()
            CSV_FLG = True

            ' CreateDirectory also creates WorkPath if it is missing, and does nothing if the
            ' folder already exists.
            Directory.CreateDirectory(Path.Combine(Workpath, strFILE))

            ' Reset to zero; the check after the Select treats a count that is still zero as
            ' nothing exported.
            pCSV.CHKCNT = 0

            'CSVファイルの作成

            Select Case 様式.Value

                ' Every Case passes the same five arguments to the matching pCSV writer. Keys
                ' ending in "Z" call the 続 variant of the same form, and a new form needs its own
                ' Case here.
                Case "K21F2"
                    pCSV.基21F2CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K21F2Z"
                    pCSV.基21F2続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K21F1"
                    pCSV.基21F1CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K21F1Z"
                    pCSV.基21F1続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K21F3"
                    pCSV.基21F3CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K21F3Z"
                    pCSV.基21F3続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K21F4"
                    pCSV.基21F4CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K21F4Z"
                    pCSV.基21F4続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K22F2"
                    pCSV.基22F2CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K22F2Z"
                    pCSV.基22F2続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K22F1"
                    pCSV.基22F1CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K22F1Z"
                    pCSV.基22F1続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K22F3"
                    pCSV.基22F3CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K22F3Z"
                    pCSV.基22F3続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K22F4"
                    pCSV.基22F4CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K22F4Z"
                    pCSV.基22F4続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K23F2"
                    pCSV.基23F2CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K23F2Z"
                    pCSV.基23F2続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K23F1"
                    pCSV.基23F1CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K23F1Z"
                    pCSV.基23F1続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K23F3"
                    pCSV.基23F3CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K23F3Z"
                    pCSV.基23F3続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K23F4"
                    pCSV.基23F4CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K23F4Z"
                    pCSV.基23F4続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K24F2"
                    pCSV.基24F2CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K24F2Z"
                    pCSV.基24F2続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K24F1"
                    pCSV.基24F1CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K24F1Z"
                    pCSV.基24F1続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K24F3"
                    pCSV.基24F3CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K24F3Z"
                    pCSV.基24F3続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K24F4"
                    pCSV.基24F4CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K24F4Z"
                    pCSV.基24F4続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K25F1"
                    pCSV.基25F1CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K25F1Z"
                    pCSV.基25F1続CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K25F2"
                    pCSV.基25F2CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K21"
                    pCSV.基21CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K22"
                    pCSV.基22CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K23"
                    pCSV.基23CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K24"
                    pCSV.基24CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K25"
                    pCSV.基25CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K02"
                    pCSV.基2CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

                Case "K07"
                    pCSV.基7CSV出力(複数保険者,
                                Path.Combine(Workpath, strFILE, CSV.Value),
                                年度,
                                都道府県番号,
                                保険者番号)

            End Select

            ' Returning inside the Try still runs the Finally, so pCSV is closed. 処理 was already
            ' cleared by the caller, so no download is armed, and the empty folder stays.
            If pCSV.CHKCNT = 0 Then
                MSG_STR.Value = "出力対象のデータが有りませんでした。"
                MSG_KBN.Value = "1"
                CSV出力処理 = False
                Return CSV出力処理
            End If

            ' DWNAME holds only the file name for the header. DWPATH holds the full path, which
            ' IsInWorkPath checks when it comes back in the form.
            DWNAME.Value = CSV.Value
            DWPATH.Value = Path.Combine(Workpath, strFILE, CSV.Value)

            処理.Value = "ダウンロード"
            cm.CyouLog_Put(userid.Value, 年度, 年度, HNM.Text, "保険基盤", "ＣＳＶ出力処理（" & 様式名 & "）（正常終了）", "")
            CSV出力処理 = True

        Catch ex As Exception
            cm.CyouLog_Put(userid.Value, 年度, 年度, HNM.Text, "保険基盤", "ＣＳＶ出力処理（" & 様式名 & "）（失敗）", "")
            If TRAN_FLG = True Then
                TRAN_FLG = False
                pCSV.DBC.RollbackTransaction()
            End If

            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            CSV出力処理 = False
        Finally
            ' CSV_FLG becomes True only after Open returns, so Close is never called on a writer
            ' that failed to open.
            If CSV_FLG = True Then
                pCSV.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Shows the latest success entry for the current year on lbl報告 and returns True when the query
    ''' completes. The label is first reset to "未報告" in red, so a failed lookup or a lookup with no
    ''' rows leaves that default.
    ''' </summary>
    Private Function 県報告状態() As Boolean

        Dim winF As New OdbcDbIf
        Dim winOpen As Boolean = False
        Dim SQL As String = ""
        Dim SqlDr As OdbcDataReader = Nothing

        Dim ret As String = ""

        県報告状態 = False

        Try

            lbl報告.Text = "未報告"
            lbl報告.Style.Item("color") = "#FF0000"

            ' winOpen is set only after Connect returns, so the Finally disconnects only an opened
            ' connection.
            winF.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)


            winOpen = True

            SQL = ""
            SQL += "SELECT 日付 FROM 調log情報"
            SQL += " WHERE 業務     = '保険基盤'"
            ' CStr(gﾈﾝﾄﾞ) uses the current culture's date format, so NENDO1 matches only when it
            ' is stored in that same text form.
            SQL += "   AND NENDO1   = '" & CStr(gﾈﾝﾄﾞ) & "'"
            SQL += "   AND 動作内容 = '県への報告（成功）'"
            SQL += " ORDER BY 日付 DESC"

            SqlDr = winF.ExecuteSql2(SQL, -1)
            ' The ORDER BY ... DESC puts the newest entry first, and only that row is read. A
            ' DBNull 日付 fails the string assignment and goes to the Catch alert.
            If SqlDr.HasRows = True Then
                SqlDr.Read()
                ret = SqlDr("日付")
            End If

            If ret <> "" Then
                ' Date.Parse reads the stored text with the current culture before it is shown as
                ' yyyy/MM/dd.
                lbl報告.Text = "報告済 " & Date.Parse(ret).ToString("yyyy/MM/dd")
                lbl報告.Style.Item("color") = "#000000"
            End If

            SqlDr.Dispose()

            県報告状態 = True

        Catch ex As Exception
            JMsgBox("県報告状態 ", ex.Message)
        Finally
            If winOpen = True Then
                winF.Disconnect()
                winF.Dispose()
            End If

        End Try

    End Function

    ''' <summary>
    ''' One handler serves all the SEL_ boxes. The button caption becomes "選択処理" while any box is
    ''' checked and goes back to "一括処理" when none is.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles SEL_001.CheckedChanged,
        SEL_002.CheckedChanged,
        SEL_003.CheckedChanged,
        SEL_004.CheckedChanged,
        SEL_005.CheckedChanged,
        SEL_006.CheckedChanged,
        SEL_007.CheckedChanged,
        SEL_008.CheckedChanged,
        SEL_009.CheckedChanged,
        SEL_010.CheckedChanged,
        SEL_011.CheckedChanged,
        SEL_012.CheckedChanged,
        SEL_013.CheckedChanged,
        SEL_014.CheckedChanged,
        SEL_015.CheckedChanged,
        SEL_016.CheckedChanged,
        SEL_017.CheckedChanged,
        SEL_018.CheckedChanged,
        SEL_019.CheckedChanged,
        SEL_020.CheckedChanged,
        SEL_021.CheckedChanged,
        SEL_022.CheckedChanged,
        SEL_023.CheckedChanged,
        SEL_024.CheckedChanged,
        SEL_034.CheckedChanged,
        SEL_035.CheckedChanged,
        SEL_036.CheckedChanged,
        SEL_037.CheckedChanged,
        SEL_038.CheckedChanged,
        SEL_039.CheckedChanged,
        SEL_040.CheckedChanged,
        SEL_041.CheckedChanged,
        SEL_025.CheckedChanged,
        SEL_026.CheckedChanged,
        SEL_027.CheckedChanged,
        SEL_028.CheckedChanged,
        SEL_029.CheckedChanged,
        SEL_030.CheckedChanged,
        SEL_042.CheckedChanged,
        SEL_031.CheckedChanged,
        SEL_032.CheckedChanged,
        SEL_033.CheckedChanged

        If SelStatus() = True Then
            一括処理.Text = "選択処理"
        Else
            一括処理.Text = "一括処理"
        End If

    End Sub

    Private Function SelStatus() As Boolean
        Dim wSel As Integer
        SelStatus = False
        ' This stops at the first checked box. SEL_001 to SEL_042 must all exist as CheckBoxes
        ' that Page.FindControl can reach, because a missing one leaves Myobj1 as Nothing and
        ' .Checked throws. 選択数 must match the Handles list.
        For wSel = 1 To 選択数 'チェックボックスの数
            ' The ID is built with three-digit padding, so 7 becomes "SEL_007".
            Dim Myobj = Page.FindControl("SEL_" & wSel.ToString("000"))
            Dim Myobj1 As CheckBox = CType(Myobj, CheckBox)

            If Myobj1.Checked = True Then '選択数をカウント
                SelStatus = True
                Exit Function
            End If
        Next wSel

        Exit Function

    End Function
    ''' <summary>
    ''' Fills Psel.Sel(1..選択数) and stores Psel in Session("PriSel"); index 0 is never set. A wSel of
    ''' 0 marks every entry 1, and 999 copies each checkbox state. Any other value marks only that
    ''' index. For example, wSel 3 gives Sel(3)=1 and all others 0, while a value outside 1..選択数
    ''' gives all zeros.
    ''' </summary>
    Private Sub PriSelSet(ByVal wSel As Integer)
        Dim w As Integer

        If wSel = 0 Then
            For w = 1 To 選択数 'チェックボックスの数
                ' ReDim Preserve grows the array one slot per pass and keeps earlier values,
                ' ending with upper bound 選択数.
                ReDim Preserve Psel.Sel(w)
                Psel.Sel(w) = 1 '選択数をセット
            Next w
        Else
            If wSel = 999 Then
                For w = 1 To 選択数 'チェックボックスの数
                    ReDim Preserve Psel.Sel(w)
                    Dim Myobj = Page.FindControl("SEL_" & w.ToString("000"))
                    Dim Myobj1 As CheckBox = CType(Myobj, CheckBox)
                    If Myobj1.Checked = True Then
                        Psel.Sel(w) = 1 '選択数をセット
                    Else
                        Psel.Sel(w) = 0 '選択数をセット
                    End If
                Next w
            Else
                For w = 1 To 選択数 'チェックボックスの数
                    ReDim Preserve Psel.Sel(w)
                    If w = wSel Then
                        Psel.Sel(w) = 1 '選択数をセット
                    Else
                        Psel.Sel(w) = 0 '選択数をセット
                    End If
                Next w
            End If
        End If
        Session("PriSel") = Psel

    End Sub

    ''' <summary>
    ''' Returns 1 and sets pm.gLock to 1 when the lock row's date is on or after gﾈﾝﾄﾞ, and 0
    ''' otherwise. pm is saved to Session("Param") in every outcome.
    ''' </summary>
    Protected Function SysLock_Get() As Integer
        Dim winf As New OdbcDbIf
        Dim wSqlDr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim w対象年月 As String = ""

        SysLock_Get = 0
        ' The lock is reset before connecting; a failure sets it (see the Catch).
        pm.gLock = 0
        Try

            winf.ConnectKyo("klkyo", "kokuho", "<DB_PASSWORD>", -1)

            SQL = ""
            SQL = SQL + " select"
            SQL = SQL + " CHKIB_YM"
            SQL = SQL + " from KLSYSLOCK"
            SQL = SQL + " where CHKIB = 1"
            SQL = SQL + "   and TCD = " & CStr(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
            ' Doubling apostrophes keeps guserid inside the quoted literal of the subquery.
            SQL = SQL + "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            SQL = SQL + ";"

            wSqlDr = winf.ExecuteSql2(SQL, -1)

            ' Only the first returned row is read. If there is no row, CHKIB_YM is NULL, or the
            ' value followed by "/01/01" does not parse as a date, the lock is 0.
            If wSqlDr.HasRows = True Then
                wSqlDr.Read()
                If IsDBNull(wSqlDr("CHKIB_YM")) = False Then
                    w対象年月 = wSqlDr("CHKIB_YM") & "/01/01"
                Else
                    w対象年月 = ""
                End If
                If IsDate(w対象年月) = False Then
                    SysLock_Get = 0
                    pm.gLock = 0
                ElseIf Date.Parse(w対象年月) >= gﾈﾝﾄﾞ Then
                    SysLock_Get = 1
                    pm.gLock = 1
                Else
                    SysLock_Get = 0
                    pm.gLock = 0
                End If
            Else
                SysLock_Get = 0
                pm.gLock = 0
            End If

            Session("Param") = pm

            ' Exit Function inside the Try still runs the Finally, which releases the reader and
            ' the connection.
            Exit Function
        Catch ex As Exception
            ' Any failure, including a connection error, returns 1 and stores the lock as set
            ' before alerting.
            SysLock_Get = 1
            pm.gLock = 1
            Session("Param") = pm
            JMsgBox("SysLock_Get", ex.Message)
        Finally
            If wSqlDr IsNot Nothing Then
                wSqlDr.Dispose()
            End If
            winf.Dispose()
            winf.Disconnect()
        End Try
    End Function

End Class
