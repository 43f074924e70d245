''' <summary>
''' 産前産後のデータ入力（未FMENU1 の市町村読込と同じ流れ）：圧縮ファイル（.lzh/.zip、中に CSCONTL と CS00100/CS02000/CS07000）を
''' 受け取って作業フォルダへ解凍し、制御ファイルを読んで Session("産FMENU1R") に置き、HK実行中 で読み込む。
''' データ出力（未FMENU1 の出力と同じ流れ）：同じ形のファイルを作って LHA32.EXE で chs（都道府県・保険者番号・年度）.lzh に
''' 圧縮し、都道府県へ報告（UpPath へ置く）かダウンロード。
''' </summary>
Partial Public Class 産FMENU1
    Inherits System.Web.UI.Page

    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct
    ''' <summary>
    ''' ky carries FMENU1R, the reading hand-off that travels through Session("産FMENU1R") to HK実行中
    ''' and back to Page_Load.
    ''' </summary>
    Dim ky As New cls共有

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        End If
        pm = Session("Param")
        If Not IsPostBack Then
            年度.Text = cm.GetWareki(pm.gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            TCD.Text = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            ' TNAME is also used as the log name and is passed to HK実行中 when the prefecture reads.
            TNAME.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            HCD.Text = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNAME.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            運用.Value = cm.Refer("運用環境", "SYSTEM", "", "")
            '読込選択（NET読選）からの戻り：ページのスクリプトが Button3 へ
            If Session("NET読選") IsNot Nothing Then
                ' Removing the marker makes the returning page fire Button3 only once; 処理 = 読込処理
                ' sends Button3_Click into 読込前_処理.
                Session.Remove("NET読選")
                処理.Value = "読込処理"
            ElseIf Session("産FMENU1_FILE") IsNot Nothing Then             '読込選択を中断：選んだファイルを UpPath から消す（未FMENU1 と同じ）
                ' Each entry names a file saved into UpPath by 市町村読込実行_Click; it is deleted only
                ' if still present, and the list is then dropped so this cleanup runs once.
                For Each f As cls共有.tag_FILE In Session("産FMENU1_FILE")
                    If File.Exists(Path.Combine(f.PATH, f.FNAME)) Then File.Delete(Path.Combine(f.PATH, f.FNAME))
                Next
                Session.Remove("産FMENU1_FILE")
            End If
            '読込処理（HK実行中）からの戻り
            If Session("産FMENU1R") IsNot Nothing Then
                ' The result of the last HK実行中 run: its message is shown once and the session
                ' entry removed.
                ky.FMENU1R = Session("産FMENU1R")
                MSG_STR.Value = ky.FMENU1R.MES
                MSG_KBN.Value = "1"
                Session.Remove("産FMENU1R")
            End If
            出力先1.Checked = True
            If 運用.Value = "2" Then                                '都道府県はダウンロードのみ（未FMENU1 と同じ）
                出力先1.Checked = False
                出力先2.Checked = True
                出力先1.Enabled = False
                出力先2.Enabled = False
            End If
        End If
    End Sub

    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Response.Redirect(pm.gmenu)
    End Sub

    Protected Sub 市町村読込実行_Click(sender As Object, e As EventArgs) Handles 市町村読込実行.Click
        If 運用.Value = "2" Then                                    '都道府県：保険者の報告（UpPath、選んだファイルもそこへ：未FMENU1 の 県読込チェック）を選ぶ
            Dim upKen As String = Path.GetFileName(FileUp市.FileName)
            If upKen <> "" Then
                ' The name must start with chs in any case and be 16 characters, matching
                ' Button2_Click's naming: chs (3) + prefecture (2) + insurer (3) + year (4) + .lzh
                ' (4) = 16.
                If Not upKen.ToLower().StartsWith("chs") Or upKen.Length <> 16 Then
                    MSG_STR.Value = "正しいファイルを選択して下さい。"
                    MSG_KBN.Value = "1"
                    Exit Sub
                End If
                FileUp市.PostedFile.SaveAs(Path.GetFullPath(Path.Combine(ConfigurationManager.AppSettings("UpPath"), upKen)))
                ' Recorded so the file can be deleted if the selection is cancelled; 読込前_処理
                ' removes this entry when reading goes ahead.
                Session("産FMENU1_FILE") = {New cls共有.tag_FILE With {.PATH = ConfigurationManager.AppSettings("UpPath"), .FNAME = upKen, .MOTO = upKen}}
            End If
            ' Server.Transfer ends this request here, so the insurer path below runs only outside
            ' 運用 2.
            Server.Transfer("NET読選.aspx")
        End If
        Dim PATH_Work As String = ConfigurationManager.AppSettings("WorkPath")
        Dim WW_TCD As String = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
        Dim WW_HCD As String = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
        Dim ext As String = Path.GetExtension(FileUp市.FileName).ToLower()
        ' Only the extension is checked; with no file chosen the extension is empty and is
        ' rejected here.
        If ext <> ".lzh" And ext <> ".zip" Then
            MSG_STR.Value = "圧縮ファイルを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If
        ' The millisecond stamp keeps each upload's archive and its extraction folder apart, e.g.
        ' prefecture 1 and insurer 1 give DATA_01001_<stamp>up.lzh and folder IN_01001_<stamp>.
        Dim stamp As String = Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmssfff")
        Dim upName As String = "DATA_" & WW_TCD & WW_HCD & "_" & stamp & "up" & ext
        Dim PATH_Folder1 As String = "IN_" & WW_TCD & WW_HCD & "_" & stamp
        Dim FD As New FPDCLASSck
        Try
            FileUp市.PostedFile.SaveAs(Path.GetFullPath(Path.Combine(PATH_Work, upName)))
            If ext = ".zip" Then
                ' ZIP entries are extracted with Shift_JIS file names.
                System.IO.Compression.ZipFile.ExtractToDirectory(Path.Combine(PATH_Work, upName), Path.Combine(PATH_Work, PATH_Folder1), System.Text.Encoding.GetEncoding("shift_jis"))
            Else
                ' LHA32 extracts into the folder; the page waits for it and treats any nonzero
                ' exit code as a failed read.
                Dim PRC As System.Diagnostics.Process = System.Diagnostics.Process.Start(Server.MapPath("./") & "/bin/LHA32.EXE",
                    """e"" ""-a1 -r2 -jp0 -c1 -m1 -n1"" """ & Path.GetFullPath(Path.Combine(PATH_Work, upName)) & """ """ & Path.GetFullPath(Path.Combine(PATH_Work, PATH_Folder1)) & """")
                PRC.WaitForExit()
                Dim exitCode As Long = PRC.ExitCode
                PRC.Dispose()
                If exitCode <> 0 Then
                    MSG_STR.Value = "読込に失敗しました。"
                    MSG_KBN.Value = "1"
                    cm.CyouLog_Put(pm.guserid, pm.gﾈﾝﾄﾞ, pm.gﾈﾝﾄﾞ, HNAME.Text, "産前産後", "データ入力：LHA解凍エラー:" & FileUp市.FileName, "")
                    Exit Sub
                End If
            End If

            ' Stops when CSCONTL is not 産前産後 data; 制御読込 sets the message and Finally still runs.
            If Not 制御読込(FD, Path.Combine(PATH_Work, PATH_Folder1, "CSCONTL")) Then Exit Sub

            '読込対象（ﾈｯﾄﾜｰｸＦ DIV='S'）：この保険者
            保険者SQL("DELETE FROM ﾈｯﾄﾜｰｸＦ WHERE NENDO = ? AND TCD = ? AND HCD = ? AND DIV = 'S'")
            保険者SQL("INSERT INTO ﾈｯﾄﾜｰｸＦ (NENDO, TCD, HCD, DIV, 読込Ｆ) VALUES (?, ?, ?, 'S', 1)")

            読込設定({upName}, PATH_Work, PATH_Folder1, FD)
        Catch ex As Exception
            cm.CyouLog_Put(pm.guserid, pm.gﾈﾝﾄﾞ, pm.gﾈﾝﾄﾞ, HNAME.Text, "産前産後", "データ入力処理（失敗）", "")
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            Exit Sub
        Finally
            ' Runs on every exit from the Try, including the Exit Sub paths; Close is called only
            ' when FD.DBC is set.
            If FD.DBC IsNot Nothing Then FD.Close()
        End Try
        cm.CyouLog_Put(pm.guserid, pm.gﾈﾝﾄﾞ, pm.gﾈﾝﾄﾞ, HNAME.Text, "産前産後", "読込処理", "")
        '読込処理,運用(1:保険者),労災データ区分,項目数変換,ログの名称
        Response.Redirect("HK実行中.aspx?P=I1,1,0,0," & HNAME.Text, False)
    End Sub

    '出力ボタン：印刷まで済んだ年度だけ、確認（YesNo2）の「はい」で Button2 へ
    Protected Sub 事業月報保険者_Click(sender As Object, e As EventArgs) Handles 事業月報保険者.Click
        ' ExecuteScalar returns Nothing when no row matches, so output is refused until 調状況Ｆ marks
        ' this insurer's DIV 'S' year as printed.
        If 保険者SQL("SELECT 印刷Ｆ FROM 調状況Ｆ WHERE NENDO = ? AND TCD = ? AND HCD = ? AND DIV = 'S' AND 印刷Ｆ = 1") Is Nothing Then
            MSG_STR.Value = "処理対象年度の「産前産後」は完成されていません。" & vbCrLf & vbCrLf & "「印刷処理」を行って下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If
        処理.Value = ""
        ' A gikbn1 of 1 adds the warning that check errors remain.
        YesNoMes21.Text = If(pm.gikbn1 = 1, "チェック処理にてエラーが残っている状態です。", "")
        YesNoMes22.Text = If(出力先1.Checked, "産前産後データのネットワーク報告を行いますか？", "産前産後データの作成を行いますか？")
        YesNo2.Show()
    End Sub

    '出力処理：制御ファイルと、産様式選択表で選ばれた様式のファイルを作って圧縮し、ページのスクリプトが Button3 へ
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim WW_NENDO As String = pm.gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        Dim WW_TCD As String = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
        Dim WW_HCD As String = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
        Dim PATH_Folder As String = Path.GetFullPath(Path.Combine(ConfigurationManager.AppSettings("WorkPath"), "OUT_" & WW_TCD & WW_HCD & "_" & Date.Now.ToString("yyyyMMdd_HHmmssfff")))
        ' For prefecture 13 and insurer 5 this gives chs13005 plus the four-digit year plus .lzh,
        ' 16 characters, the length the prefecture's read accepts.
        Dim strZIP As String = "chs" & WW_TCD & WW_HCD & pm.gﾈﾝﾄﾞ.ToString("yyyy") & ".lzh"
        Dim FD As New FPDCLASSck
        Try
            FD.Open(Session("DSN"))
            Directory.CreateDirectory(PATH_Folder)
            ' CHKCNT starts at 0 and is tested after all writers; if it is still 0, no archive is
            ' made.
            FD.CHKCNT = 0
            ' CONCAT yields three digits, one per form (繰入金額, 様式第２, 様式第７), with nulls as 0; with
            ' no row the scalar is Nothing and "000" selects none of the form files. E.g. "101"
            ' writes CS00100 and CS07000.
            Dim 選択 As String = If(保険者SQL("SELECT CONCAT(COALESCE(Y繰入金額, 0), COALESCE(Y02, 0), COALESCE(Y07, 0)) FROM 産様式選択表 WHERE NENDO = ? AND TCD = ? AND HCD = ?"), "000")
            ' Form files are written only when the first control write returns True; several
            ' writers target the same file name in turn.
            If FD.産CNT1出(Path.Combine(PATH_Folder, "CSCONTL"), WW_NENDO, WW_TCD, WW_HCD) Then
                FD.産CNT2出(Path.Combine(PATH_Folder, "CSCONTL"), WW_NENDO, WW_TCD, WW_HCD)
                If 選択(0) = "1" Then
                    FD.産FD00101(Path.Combine(PATH_Folder, "CS00100"), WW_NENDO, WW_TCD, WW_HCD)
                    FD.産FD00102(Path.Combine(PATH_Folder, "CS00100"), WW_NENDO, WW_TCD, WW_HCD)
                    FD.産FD00103(Path.Combine(PATH_Folder, "CS00100"), WW_NENDO, WW_TCD, WW_HCD)
                    FD.産FD00104(Path.Combine(PATH_Folder, "CS00100"), WW_NENDO, WW_TCD, WW_HCD)
                    FD.産FD00105(Path.Combine(PATH_Folder, "CS00100"), WW_NENDO, WW_TCD, WW_HCD)
                End If
                If 選択(1) = "1" Then
                    FD.産FD0201(Path.Combine(PATH_Folder, "CS02000"), WW_NENDO, WW_TCD, WW_HCD)
                    FD.産FD0202(Path.Combine(PATH_Folder, "CS02000"), WW_NENDO, WW_TCD, WW_HCD)
                    FD.産FD0203(Path.Combine(PATH_Folder, "CS02000"), WW_NENDO, WW_TCD, WW_HCD)
                End If
                If 選択(2) = "1" Then
                    FD.産FD0701(Path.Combine(PATH_Folder, "CS07000"), WW_NENDO, WW_TCD, WW_HCD)
                    FD.産FD0702(Path.Combine(PATH_Folder, "CS07000"), WW_NENDO, WW_TCD, WW_HCD)
                    FD.産FD0703(Path.Combine(PATH_Folder, "CS07000"), WW_NENDO, WW_TCD, WW_HCD)
                End If
            End If
            If FD.CHKCNT = 0 Then
                MSG_STR.Value = "出力対象のデータが有りませんでした。"
                MSG_KBN.Value = "1"
                Exit Sub
            End If
            ' The archive is created inside PATH_Folder and takes every file of that folder as
            ' input.
            Dim PRC As System.Diagnostics.Process = System.Diagnostics.Process.Start(Server.MapPath("./") & "/bin/LHA32.EXE",
                """a"" ""-r1 -jp0 -c1 -m1 -n1"" """ & Path.Combine(PATH_Folder, strZIP) & """ """ & PATH_Folder & "\*.*""")
            PRC.WaitForExit()
            Dim exitCode As Long = PRC.ExitCode
            PRC.Dispose()
            If exitCode <> 0 Then
                MSG_STR.Value = "ファイルの圧縮に失敗しました。ERR:" & exitCode
                MSG_KBN.Value = "1"
                Exit Sub
            End If
            ' The archive path waits in session for Button3, which the page script fires once 処理
            ' is ダウンロード.
            Session("産FMENU1出") = Path.Combine(PATH_Folder, strZIP)
            処理.Value = "ダウンロード"
            cm.CyouLog_Put(pm.guserid, WW_NENDO, WW_NENDO, HNAME.Text, "産前産後", "データ出力処理（正常終了）", "")
        Catch ex As Exception
            cm.CyouLog_Put(pm.guserid, WW_NENDO, WW_NENDO, HNAME.Text, "産前産後", "データ出力処理（失敗）", "")
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
        Finally
            If FD.DBC IsNot Nothing Then FD.Close()
        End Try
    End Sub

    '作った圧縮ファイルを都道府県へ報告（UpPath へ置き、未FMENU1 の 未SFPD1 のとおり完了Ｆ＝ﾌﾛｯﾋﾟｨＦと報告日時）か、ダウンロード
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Button3 serves two flows: reading after the selection page, or sending the archive made
        ' by Button2.
        If 処理.Value = "読込処理" Then                             '読込選択の後：選ばれた報告を連結して HK実行中（運用 2）
            処理.Value = ""
            If 読込前_処理() Then
                cm.CyouLog_Put(pm.guserid, pm.gﾈﾝﾄﾞ, pm.gﾈﾝﾄﾞ, "全保険者", "産前産後", "読込処理", "")
                Response.Redirect("HK実行中.aspx?P=I1,2,0,0," & TNAME.Text, False)
            End If
            Exit Sub
        End If
        Dim wFile As String = Session("産FMENU1出")
        ' Both the marker and the session path are cleared before use, so one archive is sent
        ' once.
        If 処理.Value <> "ダウンロード" Or wFile Is Nothing Then Exit Sub
        処理.Value = ""
        Session.Remove("産FMENU1出")
        Dim WW_NENDO As String = pm.gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        If 出力先1.Checked Then
            Try
                ' Overwriting means a later report for the same prefecture, insurer and year
                ' replaces the earlier archive, since the name holds only those three.
                File.Copy(wFile, Path.Combine(ConfigurationManager.AppSettings("UpPath"), Path.GetFileName(wFile)), True)
                保険者SQL("UPDATE 調状況Ｆ SET 完了Ｆ = ﾌﾛｯﾋﾟｨＦ, 報告日付 = CURRENT_DATE, 報告時間 = LOCALTIME(0) WHERE NENDO = ? AND TCD = ? AND HCD = ? AND DIV = 'S'")
                MSG_STR.Value = "県への報告を行いました。"
                cm.CyouLog_Put(pm.guserid, WW_NENDO, Date.Now.ToString("yyyy/MM/dd"), HNAME.Text, "産前産後", "都道府県への報告（成功）", "")
            Catch ex As Exception
                MSG_STR.Value = "県への報告に失敗しました。"
                cm.CyouLog_Put(pm.guserid, WW_NENDO, Date.Now.ToString("yyyy/MM/dd"), HNAME.Text, "産前産後", "都道府県への報告（失敗）", "")
            End Try
            MSG_KBN.Value = "1"
            Exit Sub
        End If
        Response.Clear()
        Response.ContentType = "application/octet-stream"
        ' The file name is URL-encoded for the header.
        Response.AddHeader("content-disposition", "attachment; filename=" + HttpUtility.UrlEncode(Path.GetFileName(wFile)))
        Response.TransmitFile(wFile)
        ' Response.End stops the page after the file is sent.
        Response.End()
    End Sub

    '読込選択で選ばれた保険者（ﾈｯﾄﾜｰｸＦ DIV='S' 読込Ｆ＝1）の報告を UpPath から作業フォルダへ解凍し、一つのフォルダへ
    '連結して（同名のファイルは後ろへ足す：基FMENU1 の 読込前_処理 と同じ）、制御ファイルを読んで Session("産FMENU1R") に置く
    Private Function 読込前_処理() As Boolean
        Session.Remove("産FMENU1_FILE")                             '読込むので、中断の削除からは外す（未FMENU1 と同じ）
        Dim PATH_Up As String = ConfigurationManager.AppSettings("UpPath")
        Dim PATH_Work As String = ConfigurationManager.AppSettings("WorkPath")
        ' Insurer part 000 is used because reports from several insurers are merged into this
        ' folder.
        Dim PATH_Folder1 As String = "IN_" & pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00") & "000_" & Date.Now.ToString("yyyyMMdd_HHmmssfff")
        Dim enc As Encoding = Encoding.GetEncoding(932)
        Dim 報告 As New List(Of String)
        Dim 読込 As New List(Of String)
        Dim FD As New FPDCLASSck
        Try
            Using con As New OdbcConnection("DSN=" & Session("DSN") & ";UID=kokuho;PWD=kokuho"),
                  cmd As New OdbcCommand("SELECT 圧縮ファイル FROM ﾈｯﾄﾜｰｸＦ WHERE NENDO = ? AND TCD = ? AND HCD BETWEEN 1 AND 887 AND DIV = 'S' AND 読込Ｆ = 1 ORDER BY HCD", con)
                cmd.Parameters.Add("NENDO", OdbcType.Date).Value = pm.gﾈﾝﾄﾞ
                cmd.Parameters.Add("TCD", OdbcType.Int).Value = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                con.Open()
                Using dr As OdbcDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        報告.Add(Path.GetFileName(dr("圧縮ファイル").ToString()))
                    End While
                End Using
            End Using
            If 報告.Count = 0 Then
                MSG_STR.Value = "保険者を選択して下さい。"
                MSG_KBN.Value = "1"
                Return False
            End If
            For Each wName As String In 報告
                '最初の報告は PATH_Folder1 へ、後の報告は別のフォルダへ解凍して PATH_Folder1 へ連結
                Dim Folder As String = If(読込.Count = 0, PATH_Folder1, PATH_Folder1 & "_" & 読込.Count)
                If Path.GetExtension(wName).ToLower() = ".zip" Then
                    System.IO.Compression.ZipFile.ExtractToDirectory(Path.Combine(PATH_Up, wName), Path.Combine(PATH_Work, Folder), enc)
                Else
                    Dim PRC As System.Diagnostics.Process = System.Diagnostics.Process.Start(Server.MapPath("./") & "/bin/LHA32.EXE",
                        """e"" ""-a1 -r2 -jp0 -c1 -m1 -n1"" """ & Path.GetFullPath(Path.Combine(PATH_Up, wName)) & """ """ & Path.GetFullPath(Path.Combine(PATH_Work, Folder)) & """")
                    PRC.WaitForExit()
                    Dim exitCode As Long = PRC.ExitCode
                    PRC.Dispose()
                    If exitCode <> 0 Then
                        cm.CyouLog_Put(pm.guserid, pm.gﾈﾝﾄﾞ, pm.gﾈﾝﾄﾞ, TNAME.Text, "産前産後", "データ入力：LHA解凍エラー:" & wName, "")
                        ' A failed archive is logged and skipped; the remaining reports still
                        ' load.
                        Continue For
                    End If
                End If
                読込.Add(wName)
                If Folder <> PATH_Folder1 Then
                    ' Files from all subfolders are merged by name alone into the top of
                    ' PATH_Folder1.
                    For Each f As FileInfo In New DirectoryInfo(Path.Combine(PATH_Work, Folder)).EnumerateFiles("*.*", SearchOption.AllDirectories)
                        If File.Exists(Path.Combine(PATH_Work, PATH_Folder1, f.Name)) Then
                            ' Same-named files are read and appended in code page 932, e.g. the
                            ' second insurer's CS00100 follows the first's in one file.
                            File.AppendAllText(Path.Combine(PATH_Work, PATH_Folder1, f.Name), File.ReadAllText(f.FullName, enc), enc)
                        Else
                            f.CopyTo(Path.Combine(PATH_Work, PATH_Folder1, f.Name))
                        End If
                    Next
                    ' The temporary folder is removed once merged.
                    Directory.Delete(Path.Combine(PATH_Work, Folder), True)
                End If
            Next
            ' Reached when every selected report failed to extract.
            If 読込.Count = 0 Then
                MSG_STR.Value = "読込に失敗しました。"
                MSG_KBN.Value = "1"
                Return False
            End If

            ' Only the merged CSCONTL is checked.
            If Not 制御読込(FD, Path.Combine(PATH_Work, PATH_Folder1, "CSCONTL")) Then Return False

            読込設定(読込.ToArray(), PATH_Work, PATH_Folder1, FD)
            Return True
        Catch ex As Exception
            cm.CyouLog_Put(pm.guserid, pm.gﾈﾝﾄﾞ, pm.gﾈﾝﾄﾞ, TNAME.Text, "産前産後", "データ入力処理（失敗）", "")
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            Return False
        Finally
            If FD.DBC IsNot Nothing Then FD.Close()
        End Try
    End Function

    '解凍した制御ファイル（CSCONTL）を FD へ読む。産前産後のものでなければメッセージを出して False
    Private Function 制御読込(ByVal FD As FPDCLASSck, ByVal pFile As String) As Boolean
        FD.Open(Session("DSN"))
        FD.WORK_SET("0")
        ' CNT1 must pass before CNT2 is read and CNTWK更 runs; FD.CONTLWK after these is what 読込設定
        ' stores.
        If FD.産CNT1入(pFile) = False Then
            MSG_STR.Value = "産前産後のデータではありません。確認して下さい。"
            MSG_KBN.Value = "1"
            Return False
        End If
        FD.産CNT2入(pFile)
        FD.CNTWK更()
        Return True
    End Function

    'HK実行中へ渡す読込の情報（消すファイル、作業フォルダ、制御ファイル）を Session("産FMENU1R") に置く
    Private Sub 読込設定(ByVal pKill() As String, ByVal pPath As String, ByVal pFold1 As String, ByVal FD As FPDCLASSck)
        ' Initialize clears what an earlier read left in FMENU1R.
        ky.FMENU1R.Initialize()
        ky.FMENU1R.KILLBUF = pKill
        ' IN_CNT is the last index of KILLBUF, not the count.
        ky.FMENU1R.IN_CNT = pKill.Length - 1
        ky.FMENU1R.pPath = pPath
        ky.FMENU1R.pFold1 = pFold1
        ky.FMENU1R.CONTLWK = FD.CONTLWK
        Session("産FMENU1R") = ky.FMENU1R
    End Sub

    'この保険者・年度への SQL（パラメータは NENDO, TCD, HCD の順）、最初の値を返す
    Private Function 保険者SQL(ByVal pSql As String) As Object
        ' Every statement passed here needs exactly three ? placeholders in NENDO, TCD, HCD order,
        ' since ODBC binds parameters by position.
        Using con As New OdbcConnection("DSN=" & Session("DSN") & ";UID=kokuho;PWD=kokuho"), cmd As New OdbcCommand(pSql, con)
            cmd.Parameters.Add("NENDO", OdbcType.Date).Value = pm.gﾈﾝﾄﾞ
            cmd.Parameters.Add("TCD", OdbcType.Int).Value = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            cmd.Parameters.Add("HCD", OdbcType.Int).Value = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            con.Open()
            ' The first column of the first row, or Nothing when no row is returned; DELETE,
            ' INSERT and UPDATE callers ignore the value.
            Return cmd.ExecuteScalar()
        End Using
    End Function

End Class
