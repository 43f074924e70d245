Imports System.IO

Partial Public Class 基FMENU1
    Inherits System.Web.UI.Page

    '************************** 県処理　*******************************

    '<summary>
    'TCD コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'TNAME コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'FileUp市 コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'FileUp県 コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'HCD コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'HNAME コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    '種別2 コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    '出力先1 コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    '終了 コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    '実行中 コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'userid コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    '年度_SV コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'TCD_SV コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'HCD_SV コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'HNM_SV コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'opt2 コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    '運用 コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'DWNAME コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'DWPATH コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    '処理 コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'YES処理 コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'MSG_STR コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '<summary>
    'MSG_KBN コントロール。
    '</summary>
    '<remarks>
    '自動生成されたフィールド。
    '変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。
    '</remarks>

    '******************************************************************
    '***県は超過分を読み込ませるだけ。2020以降の県は全県が市町村に超過を報告。
    '******************************************************************

    '出力処理
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' The handler acts on the step name held in the hidden 処理 field, which carries the step
        ' between postbacks: "ダウンロード" sends or reports the archive that 出力処理 built, "読込処理" runs
        ' the pre-read checks and sets "読込後処理", and the next postback that carries "読込後処理"
        ' redirects to the progress page.
        Dim DBS As FPDCLASSck
        Dim cmP As ClsCommon
        Dim hizuke As String
        Dim RW As DateTime

        ' 処理 is cleared first, so a repeated postback does not send or report the same file again,
        ' and the read steps below do not match in this request.
        If 処理.Value = "ダウンロード" Then

            処理.Value = ""

            ' When 出力先1 is checked, the archive is copied into the UpPath folder as a report to
            ' the prefecture. Otherwise it is sent to the browser as a download.
            If 出力先1.Checked = True Then '保険者
                'ダウンロード後、事後処理
                cmP = New ClsCommon
                DBS = New FPDCLASSck
                RW = DateTime.Now
                hizuke = RW.ToString("yyyy/MM/dd")
                Dim SV_Open As Boolean = False

                Dim w県 As Decimal
                Dim w保 As Decimal
                Dim Nen As String
                Dim WNAME As String = DWNAME.Value

                ' The archive name has the layout that 出力処理 builds: "chh", a 2-digit prefecture, a
                ' 3-digit insurer, a 4-digit year and the extension. For "chh050122024.lzh", w県 is
                ' 5, w保 is 12 and Nen is "2024/01/01". These lines run before the Try, so DWNAME
                ' must hold at least 12 characters in this form.
                w県 = Decimal.Parse(WNAME.Substring(3, 2))
                w保 = Decimal.Parse(WNAME.Substring(5, 3))
                Nen = WNAME.Substring(8, 4) & "/01/01"

                ' The report is refused unless 調状況Ｆ holds a row with DIV='K' for this prefecture,
                ' insurer and year. This check runs before the connection opens, so this exit
                ' needs no cleanup. Single quotes in Nen are doubled before they go into the
                ' condition.
                If cmP.Exist(1, 1, "調状況Ｆ", "ﾌﾛｯﾋﾟｨＦ", "TCD=" & Decimal.Parse(w県) &
                              " AND HCD=" & Decimal.Parse(w保) & " AND NENDO = '" & Nen.Replace("'", "''") & "' AND DIV='K'") = False Then
                    MSG_STR.Value = "「チェック処理」を行っていません。"
                    MSG_KBN.Value = "1"
                    Exit Sub
                End If

                Try
                    ' SV_Open becomes True only after Open succeeds, so the Finally block closes
                    ' only a connection that was actually opened.
                    DBS.Open()
                    SV_Open = True
                    Dim upPath = System.Configuration.ConfigurationManager.AppSettings("UpPath")
                    ' The source path must resolve inside WorkPath. If it does not, the exception
                    ' goes to the Catch, which shows the failure message and logs the report as
                    ' failed. The copy keeps only the file-name part of DWNAME and overwrites a
                    ' file of the same name in UpPath.
                    If Not 作業パス内(DWPATH.Value) Then
                        Throw New UnauthorizedAccessException()
                    End If
                    File.Copy(DWPATH.Value, upPath + "\" & IO.Path.GetFileName(DWNAME.Value), True)

                    MSG_STR.Value = "県への報告を行いました。"
                    MSG_KBN.Value = "1"
                    ' The success entry is written before the follow-up processing. If 基SFPD1 or
                    ' 基SFPD1_HYMD throws afterwards, the Catch overwrites the message and also
                    ' writes a failure entry, so both entries can appear for one report.
                    cmP.CyouLog_Put(userid.Value, 年度_SV.Value, hizuke, HNAME.Text, "保険基盤", "都道府県への報告（成功）", "")

                    終了.OnClientClick = ""

                    ' A matching row in 基様式選択表 for the year, prefecture and insurer selects
                    ' 基SFPD1, and no row selects 基SFPD1_HYMD. Val turns a non-numeric code into 0.
                    If cmP.Exist(1, 1, "基様式選択表", "Y03", "NENDO='" & 年度_SV.Value.Replace("'", "''") & "' AND TCD=" & Val(TCD_SV.Value) &
                                    " AND HCD=" & Val(HCD_SV.Value)) Then
                        基SFPD1(DBS, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
                    Else
                        基SFPD1_HYMD(DBS, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
                    End If
                Catch ex As Exception
                    MSG_STR.Value = "県への報告に失敗しました。"
                    MSG_KBN.Value = "1"
                    cmP.CyouLog_Put(userid.Value, 年度_SV.Value, hizuke, HNAME.Text, "保険基盤", "都道府県への報告（失敗）", "")
                Finally
                    If SV_Open Then
                        DBS.Close()
                    End If
                End Try
            Else
                'ダウンロード（県）
                cmP = New ClsCommon
                ' This branch is the browser download. It uses the same open/close pattern with
                ' SV_Open as the report branch.
                DBS = New FPDCLASSck
                RW = DateTime.Now
                hizuke = RW.ToString("yyyy/MM/dd")
                Dim SV_Open As Boolean = False
                Try
                    DBS.Open()
                    SV_Open = True

                    Dim DLNAME As String
                    Dim DLPATH As String
                    ' The name and path are copied into locals and the hidden fields are cleared
                    ' at once. The path check and the send work only from the locals.
                    DLNAME = DWNAME.Value
                    DLPATH = DWPATH.Value
                    DWNAME.Value = ""
                    DWPATH.Value = ""
                    If Not 作業パス内(DLPATH) Then
                        Throw New UnauthorizedAccessException()
                    End If

                    'FILEダウンロード
                    Dim Response As System.Web.HttpResponse = System.Web.HttpContext.Current.Response
                    ' Clear drops any page output produced so far, TransmitFile streams the file
                    ' from disk, and SuppressContent keeps the page's own markup from being
                    ' appended after the file. From this point on the page is not rendered, so a
                    ' message set later does not reach the browser.
                    Response.Clear()
                    Response.Buffer = True
                    Response.ContentType = "application/octet-stream"
                    Response.ContentEncoding = System.Text.Encoding.GetEncoding("shift_jis")
                    ' The file name is URL-encoded for the content-disposition header, so
                    ' non-ASCII names survive the header.
                    Response.AddHeader("content-disposition", "attachment; filename=" & System.Web.HttpUtility.UrlEncode(DLNAME))
                    Response.TransmitFile(DLPATH)
                    Response.Flush()
                    Response.SuppressContent = True

                    ' Only when opt2 is "1" does the follow-up processing run and the success
                    ' entry get logged. With any other value the download is sent and nothing is
                    ' logged.
                    If opt2.Value = "1" Then

                        If cmP.Exist(1, 1, "基様式選択表", "Y03", "NENDO='" & 年度_SV.Value.Replace("'", "''") & "' AND TCD=" & Val(TCD_SV.Value) &
                                        " AND HCD=" & Val(HCD_SV.Value)) Then
                            基SFPD1(DBS, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
                        Else
                            基SFPD1_HYMD(DBS, 年度_SV.Value, TCD_SV.Value, HCD_SV.Value)
                        End If
                        cmP.CyouLog_Put(userid.Value, 年度_SV.Value, hizuke, HNAME.Text, "保険基盤", "データ出力処理（成功）", "")
                    End If


                Catch ex As Threading.ThreadAbortException
                Catch ex2 As Exception
                    MSG_STR.Value = "データ出力処理に失敗しました。"
                    MSG_KBN.Value = "1"
                    cmP.CyouLog_Put(userid.Value, 年度_SV.Value, hizuke, HNAME.Text, "保険基盤", "データ出力処理（失敗）", "")
                Finally
                    If SV_Open Then
                        DBS.Close()
                    End If
                End Try
            End If

        End If

        '読込前処理
        If 処理.Value = "読込処理" Then
            処理.Value = ""

            ' When the pre-read checks fail, 処理 stays empty and nothing further happens. When they
            ' pass, "読込後処理" waits for the next postback, which performs the redirect below.
            If 読込前_処理() = False Then Exit Sub
            処理.Value = "読込後処理"
            Exit Sub
        End If

        '読込後処理
        If 処理.Value = "読込後処理" Then
            処理.Value = ""

            実行中.Hide()

            ' MIENAI_SAVE runs before the page is left, here and before the transfer in
            ' Button4_Click.
            MIENAI_SAVE()

            ' P is a comma-separated list: "I1", the 運用 value, "0", 1 or 0 for 種別2, then a name.
            ' For example, 運用 "1" with 種別2 checked and an insurer name N gives
            ' "HK実行中.aspx?P=I1,1,0,1,N".
            Dim URL As String
            URL = ""
            URL += "HK実行中.aspx"
            URL += "?P=I1"
            URL += "," & 運用.Value
            URL += ",0"
            If 種別2.Checked = True Then '医科
                URL += ",1"
            Else
                URL += ",0"
            End If

            ' 運用 "1" passes the insurer name. Any other value passes the prefecture name.
            If 運用.Value = "1" Then '保険者
                URL += "," & HNM_SV.Value
            Else
                URL += "," & TNAME.Text
            End If

            ' When 運用 is "2", the read is logged against all insurers instead of a single insurer
            ' name.
            If 運用.Value = "2" Then
                cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, "全保険者", "保険基盤", "読込処理", "")
            Else
                cm.CyouLog_Put(userid.Value, 年度_SV.Value, 年度_SV.Value, HNM_SV.Value, "保険基盤", "読込処理", "")
            End If

            ' Redirect with True ends the response here, so the Exit Sub after it is not reached.
            Response.Redirect(URL, True)
            Exit Sub

        Else
            処理.Value = ""

        End If

    End Sub

    ''' <summary>
    ''' Both paths are resolved with GetFullPath before they are compared, so ".." segments cannot
    ''' climb out of the root. A separator is appended to the root, so with a WorkPath of D:\work a
    ''' path under D:\workX is rejected. The comparison ignores case. A null or empty path returns
    ''' False.
    ''' </summary>
    Friend Shared Function 作業パス内(path As String) As Boolean
        If String.IsNullOrEmpty(path) Then Return False
        Dim baseDir As String = System.Configuration.ConfigurationManager.AppSettings("WorkPath")
        Dim root As String = IO.Path.GetFullPath(If(baseDir, "")) & IO.Path.DirectorySeparatorChar
        Dim full As String = IO.Path.GetFullPath(path)
        Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' YES処理 holds "読込選択" only after one of the two upload checks succeeds. Server.Transfer then
    ''' hands the request to NET読選.aspx without a browser round trip.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If YES処理.Value = "読込選択" Then
            YES処理.Value = ""
            MIENAI_SAVE()
            Server.Transfer("NET読選.aspx")
        End If
    End Sub

    'Yes/No 取得
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' This is the "No" answer to the read confirmation. Every file recorded in the session
        ' list is deleted from disk if it still exists. For a prefecture upload, that is the file
        ' saved in UpPath under its own name.
        If YES処理.Value = "読込選択" Then
            If Session("基FMENU1_FILE") IsNot Nothing Then
                ky.UPFILE = Session("基FMENU1_FILE")

                '取込んだデータ(一覧)が存在する場合、削除する。
                If ky.UPFILE IsNot Nothing Then
                    For IX As Integer = 0 To ky.UPFILE.Length - 1
                        If File.Exists(Path.Combine(ky.UPFILE(IX).PATH, ky.UPFILE(IX).FNAME)) Then
                            'ファイルをサーバーから削除する
                            File.Delete(Path.Combine(ky.UPFILE(IX).PATH, ky.UPFILE(IX).FNAME))
                        End If
                    Next IX
                End If
                ' The session entry is removed, so a second "No" finds nothing to delete. YES処理 is
                ' cleared in every case, so neither button acts again until a new upload.
                Session.Remove("基FMENU1_FILE")
            End If
        End If
        YES処理.Value = ""
    End Sub

    ''' <summary>
    ''' Builds the output archive and leaves its name and path in DWNAME and DWPATH, with 処理 set to
    ''' "ダウンロード", for the next Button3 postback to send or report. Errors are shown in MSG_STR, and
    ''' the function does not throw them.
    ''' </summary>
    Private Function 出力処理() As Boolean
        Dim SV_NENDO As String = "" '年度
        Dim SV_TCD As String = ""
        Dim SV_HCD As String = ""
        Dim DBS As FPDCLASSck = New FPDCLASSck
        Dim SV_Open As Boolean = False      'DBオープンスイッチ
        Dim TRAN_Flag As Boolean = False    'トランザクション開始フラグ

        '***** 変数の初期化 **************************************************************************
        出力処理 = False

        SV_NENDO = 年度_SV.Value
        ' Val reads the code as a number before padding, so "5" becomes "05" and "12" becomes
        ' "012".
        SV_TCD = Val(TCD_SV.Value).ToString("00")
        SV_HCD = Val(HCD_SV.Value).ToString("000")

        ' The work folder name combines the padded codes with the date and time down to
        ' milliseconds, so each output gets its own folder under WorkPath.
        Dim works As String = System.Configuration.ConfigurationManager.AppSettings("WorkPath")
        Dim workDir As String = "OUT_" & SV_TCD & SV_HCD & "_" & DateTime.Now.ToString("yyyyMMdd") & "_" & DateTime.Now.ToString("HHmmss") & DateTime.Now.Millisecond.ToString("000")

        Try

            ''''***　データベースオープン　********************************************************
            DBS.Open()
            SV_Open = True '成功

            '一時作業ディレクトリ作成
            System.IO.Directory.CreateDirectory(System.IO.Path.Combine(works, workDir))

            ' CHKCNT is reset here, and 出力市町村 raises it for what it writes. If it is still zero
            ' afterwards, there is nothing to archive.
            DBS.CHKCNT = 0 '件数カウンタをゼロクリア

            ' The same 21-element count array is passed through 様式選択 and then 出力市町村.
            Dim count(20) As Integer
            '様式選択表を読み込みます。
            様式選択(DBS, SV_NENDO, SV_TCD, SV_HCD, count)

            '---市町村分 出力処理
            出力市町村(DBS, SV_NENDO, SV_TCD, SV_HCD, works & "\" & workDir, count)

            If DBS.CHKCNT = 0 Then
                MSG_STR.Value = "出力対象のデータが有りませんでした。"
                MSG_KBN.Value = "1"
                出力処理 = False
                Exit Function
            End If

            ' This name has the 16-character layout that Button3_Click slices and that the upload
            ' checks require. For prefecture 5, insurer 12 and a 2024 year it is
            ' "chh050122024.lzh".
            Dim OutFileName As String = "chh" & Integer.Parse(SV_TCD).ToString("00") & Integer.Parse(SV_HCD).ToString("000") & Date.Parse(SV_NENDO).ToString("yyyy") & ".lzh"

            ' Each argument is wrapped in double quotes, so spaces in WorkPath do not split the
            ' command line. The input is every file in the work folder, and the archive is written
            ' into that same folder.
            Dim commandTxt As String = """a"""
            Dim optionTxt As String = """-r1 -jp0 -c1 -m1 -n1"""
            Dim OutPathTxt As String = """" & works & "\" & workDir & "\" & OutFileName & """"
            Dim oneInpathTmp As String = ""
            oneInpathTmp = """" & works & "\" & workDir & "\*.*" & """"

            Dim pxx As System.Diagnostics.Process
            ' LHA32.EXE is started from the bin folder below the directory that MapPath("./")
            ' gives for this request.
            pxx = Process.Start(System.Web.HttpContext.Current.Server.MapPath("./") & "/bin/LHA32.EXE", commandTxt & " " & optionTxt & " " & OutPathTxt & " " & oneInpathTmp)

            ' The request waits until the archiver exits, and its exit code is read before the
            ' process object is disposed.
            pxx.WaitForExit()

            Dim ExitCode As Int64
            ExitCode = pxx.ExitCode
            pxx.Dispose()

            ' A nonzero exit code is turned into readable text by ErrorMessage_Unlha32 for the
            ' message.
            If ExitCode <> 0 Then
                MSG_STR.Value = "ファイルの圧縮に失敗しました。ERR:" & ErrorMessage_Unlha32(ExitCode)
                MSG_KBN.Value = "1"
                出力処理 = False
                Exit Function
            End If

            ' These values are the handoff to the download branch of Button3_Click. DWPATH must
            ' stay inside WorkPath to pass 作業パス内.
            DWNAME.Value = OutFileName
            DWPATH.Value = IO.Path.Combine(works, workDir, OutFileName)

            処理.Value = "ダウンロード"

            cm.CyouLog_Put(userid.Value, SV_NENDO, SV_NENDO, HNAME.Text, "保険基盤", "データ出力処理（正常終了）", "")

            Exit Function

        Catch ex As Threading.ThreadAbortException
            Exit Function
        Catch ex2 As Exception
            cm.CyouLog_Put(userid.Value, SV_NENDO, SV_NENDO, HNAME.Text, "保険基盤", "データ出力処理（失敗）", "")
            If TRAN_Flag = True Then
                TRAN_Flag = False
                DBS.DBC.RollbackTransaction()
            End If
            ' The exception text itself is shown to the user.
            MSG_STR.Value = ex2.Message
            MSG_KBN.Value = "1"
            出力処理 = False
            Exit Function
        Finally
            ' This runs on every exit above, including the no-data and compression-failure
            ' returns.
            If SV_Open Then
                DBS.Close()
            End If
        End Try

        Exit Function
    End Function


    ''' <summary>
    ''' Checks the municipal upload and saves it under a generated name in WorkPath. The name must
    ''' end in .lzh or .zip (any case), start with "chh" and be exactly 16 characters, as in
    ''' "chh050122024.lzh". On success, it records the file in the session and sets YES処理 so that
    ''' Button4 or Button5 can act.
    ''' </summary>
    Private Function 市町村読込チェック() As Boolean
        Dim Pass As String
        Dim strFullFileName As String
        Dim UpFileNo As Integer = -1
        Dim SV_NENDO As String = "" '年度
        Dim SV_TCD As String = ""
        Dim SV_HCD As String = ""

        SV_NENDO = 年度_SV.Value
        SV_TCD = Val(TCD_SV.Value).ToString("00")
        SV_HCD = Val(HCD_SV.Value).ToString("000")

        '***** 変数の初期化 **************************************************************************
        市町村読込チェック = False

        ' The list starts with one blank entry. After a successful save it still has one element,
        ' index 0, which is reinitialized and then filled.
        ky.UPFILE = New cls共有.tag_FILE(0) {}
        ky.UPFILE(0).Initialize()

        ' Checks run in order: empty, shorter than 4, wrong extension, wrong prefix, wrong length.
        ' Each failure sets the message and returns False.
        If FileUp市.FileName.Length = 0 Then
            MSG_STR.Value = "入力ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            市町村読込チェック = False
        Else
            '圧縮ファイルの拡張子判定
            If FileUp市.FileName.Length < 4 Then
                MSG_STR.Value = "正しい入力ファイルを選択して下さい。"
                MSG_KBN.Value = "1"
                市町村読込チェック = False
            ElseIf FileUp市.FileName.Substring(FileUp市.FileName.Length - 4, 4).ToLower <> ".lzh" And
                FileUp市.FileName.Substring(FileUp市.FileName.Length - 4, 4).ToLower <> ".zip" Then
                MSG_STR.Value = "圧縮ファイルを選択して下さい。"
                MSG_KBN.Value = "1"
                市町村読込チェック = False
            Else
                If FileUp市.FileName.Substring(0, 3).ToLower <> "chh" Then '県は"chh"　市町村"chh"
                    MSG_STR.Value = "正しいファイルを選択して下さい。"
                    MSG_KBN.Value = "1"
                    市町村読込チェック = False
                Else
                    '20250925 受領時の桁数に適応
                    If FileUp市.FileName.Length <> 16 Then
                        MSG_STR.Value = "正しいファイルを選択して下さい。"
                        MSG_KBN.Value = "1"
                        市町村読込チェック = False
                        Exit Function
                    End If

                    ' The saved name combines "DATA_", the padded codes, a timestamp to
                    ' milliseconds and "up" plus the original extension. The original name is kept
                    ' in MOTO.
                    Pass = System.Configuration.ConfigurationManager.AppSettings("WorkPath")

                    '保存先のファイルパスとファイル名を合成
                    strFullFileName = "DATA_" & SV_TCD & SV_HCD & "_" & DateTime.Now.ToString("yyyyMMdd") & "_" & DateTime.Now.ToString("HHmmss") & DateTime.Now.Millisecond.ToString("000")
                    If FileUp市.FileName.Substring(FileUp市.FileName.Length - 4, 4).ToLower.Equals(".zip") Then
                        strFullFileName = strFullFileName & "up.zip"
                    Else
                        strFullFileName = strFullFileName & "up.lzh"
                    End If

                    'ファイルを保存

                    Try
                        FileUp市.PostedFile.SaveAs(Pass & "\" & strFullFileName)

                        UpFileNo = UpFileNo + 1
                        ReDim Preserve ky.UPFILE(UpFileNo)
                        ky.UPFILE(UpFileNo).Initialize()
                        ky.UPFILE(UpFileNo).PATH = Pass
                        ky.UPFILE(UpFileNo).FNAME = strFullFileName
                        ky.UPFILE(UpFileNo).MOTO = FileUp市.FileName
                        ky.UPFILE(UpFileNo).CRDATE = ""

                        If UpFileNo > -1 Then
                            ' The session entry is replaced, so only the latest upload is listed
                            ' for deletion by Button5_Click or for reading.
                            If Session("基FMENU1_FILE") IsNot Nothing Then
                                Session.Remove("基FMENU1_FILE")
                            End If
                            Session.Add("基FMENU1_FILE", ky.UPFILE)
                        End If

                    Catch ex As Exception
                        MSG_STR.Value = "サーバーへのファイルアップロードに失敗しました。"
                        MSG_KBN.Value = "1"
                        市町村読込チェック = False
                        Exit Function
                    End Try

                    YES処理.Value = "読込選択"

                    '処理続行
                    市町村読込チェック = True

                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Saves every file posted under FileUp県 into UpPath under its own file name, after the same
    ''' extension, prefix and length checks as the municipal upload. GetFileName strips any
    ''' client-side folder from the name.
    ''' </summary>
    Private Function 県読込チェック() As Boolean

        Dim UpFileNo As Integer = -1
        '***** 変数の初期化 **************************************************************************
        県読込チェック = False

        ky.UPFILE = New cls共有.tag_FILE(0) {}
        ky.UPFILE(0).Initialize()

        '県ファイルパス
        Dim fileDir_KEN As String = System.Configuration.ConfigurationManager.AppSettings("UpPath")

        ' With no file chosen, nothing is saved, yet the function still sets YES処理 and returns
        ' True.
        If FileUp県.FileName.Length <> 0 Then

            Try

                ' Request.Files can hold files from several inputs, so only entries whose form key
                ' matches FileUp県.UniqueID are handled.
                For i As Integer = 0 To Request.Files.Count - 1

                    Dim upFile = Request.Files(i)
                    If Request.Files.AllKeys(i) <> FileUp県.UniqueID Then Continue For
                    Dim wUpName As String = IO.Path.GetFileName(upFile.FileName)
                    ''圧縮ファイルの拡張子判定
                    If wUpName.Length < 4 Then
                        MSG_STR.Value = "正しい入力ファイルを選択して下さい。"
                        MSG_KBN.Value = "1"
                        県読込チェック = False
                        Exit Function
                    ElseIf wUpName.Substring(wUpName.Length - 4, 4).ToLower <> ".lzh" And
                        wUpName.Substring(wUpName.Length - 4, 4).ToLower <> ".zip" Then
                        MSG_STR.Value = "圧縮ファイルを選択して下さい。"
                        MSG_KBN.Value = "1"
                        県読込チェック = False
                        Exit Function
                    Else

                        ' The prefix check needs at least 3 characters, which the length check
                        ' above already guarantees.
                        If wUpName.Substring(0, 3).ToLower <> "chh" Then '県は"chh"　市町村"chh"
                            MSG_STR.Value = "正しいファイルを選択して下さい。"
                            MSG_KBN.Value = "1"
                            県読込チェック = False
                            Exit Function
                        End If

                        '20250925 受領時の桁数に適応
                        If wUpName.Length <> 16 Then
                            MSG_STR.Value = "正しいファイルを選択して下さい。"
                            MSG_KBN.Value = "1"
                            県読込チェック = False
                            Exit Function
                        End If

                    End If
                    ' A file that fails a check ends the whole function. Files saved earlier in
                    ' the loop stay in UpPath but are not added to the session list.
                    upFile.SaveAs(fileDir_KEN & "\" & IO.Path.GetFileName(upFile.FileName))

                    ' The list grows by one for each saved file. Two files give indexes 0 and 1.
                    UpFileNo = UpFileNo + 1
                    ReDim Preserve ky.UPFILE(UpFileNo)
                    ky.UPFILE(UpFileNo).Initialize()
                    ky.UPFILE(UpFileNo).PATH = fileDir_KEN
                    ky.UPFILE(UpFileNo).FNAME = IO.Path.GetFileName(upFile.FileName)
                    ky.UPFILE(UpFileNo).MOTO = IO.Path.GetFileName(upFile.FileName)

                Next i

                ' The session entry is replaced only when at least one file was saved.
                If UpFileNo > -1 Then
                    If Session("基FMENU1_FILE") IsNot Nothing Then
                        Session.Remove("基FMENU1_FILE")
                    End If
                    Session.Add("基FMENU1_FILE", ky.UPFILE)
                End If

            Catch ex As Exception

                MSG_STR.Value = "サーバーへのファイルアップロードに失敗しました。"
                MSG_KBN.Value = "1"
                県読込チェック = False
                Exit Function

            End Try

        End If
        YES処理.Value = "読込選択"
        県読込チェック = True

    End Function

End Class
