''' <summary>
''' 産前産後の国とのデータ入出力（未FMENU2 と同じ流れ、都道府県レイアウト）：入出1 は集計対象の保険者の様式と繰入金額
''' 集計表を国への提出データ（CSSINTAT/CS00100/CS02000/CS07000/CSK1000.KEN）に書き出し、CS（年度）（県）.lzh に圧縮して
''' ダウンロードさせる。入出2 はその圧縮ファイルを読み、様式・繰入金額・繰入金額集計表を復元する。
''' </summary>
Partial Public Class 産FMENU2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shared helper used for the Japanese era year label, the master lookup and the operation log.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Holds the session parameters, reloaded from Session in Page_Load on every request; both
    ''' handlers read the fiscal year and prefecture number from it.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        End If
        pm = Session("Param")
        If Not IsPostBack Then
            年度.Text = cm.GetWareki(pm.gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            TCD.Text = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            ' TNAME is filled only on the first load, but view state keeps it, and its text is
            ' later passed to every operation log entry as the target name.
            TNAME.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            入出1.Checked = True
        End If
    End Sub

    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Response.Redirect(pm.gmenu)
    End Sub

    Protected Sub 事業月報保険者_Click(sender As Object, e As EventArgs) Handles 事業月報保険者.Click
        ' One button does both jobs: when 入出1 is checked it exports the download archive,
        ' otherwise it imports an uploaded archive.
        If 入出1.Checked Then
            出力処理()
        Else
            読込処理()
        End If
    End Sub

    Private Sub 出力処理()
        ' Every writer gets the fiscal year as a yyyy/MM/dd string and the prefecture as a
        ' two-digit string; for example, prefecture 5 gives KenNo "05".
        Dim HtuNo As String = pm.gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        Dim KenNo As String = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
        Dim gPath As String = ConfigurationManager.AppSettings("WorkPath")
        ' A millisecond timestamp in the folder name keeps each export in its own folder, so runs
        ' do not mix their .KEN files.
        Dim gFold As String = "OUT_" & KenNo & "_" & Date.Now.ToString("yyyyMMdd_HHmmssfff")
        ' The archive name is built from the four-digit year and KenNo, so prefecture 5 gives "CS"
        ' + year + "05.lzh"; 読込処理 expects this same name.
        Dim LHAFile As String = "CS" & pm.gﾈﾝﾄﾞ.ToString("yyyy") & KenNo & ".lzh"
        Dim FDC As New FPDCLASSck
        Try
            Directory.CreateDirectory(Path.Combine(gPath, gFold))
            FDC.Open()
            FDC.進達国出(Path.Combine(gPath, gFold, "CSSINTAT.KEN"), HtuNo, KenNo)
            FDC.産FD001国(Path.Combine(gPath, gFold, "CS00100.KEN"), HtuNo, KenNo)
            FDC.産FD02国(Path.Combine(gPath, gFold, "CS02000.KEN"), HtuNo, KenNo)
            FDC.産FD07国(Path.Combine(gPath, gFold, "CS07000.KEN"), HtuNo, KenNo)
            FDC.産FD繰国(Path.Combine(gPath, gFold, "CSK1000.KEN"), HtuNo, KenNo)
            ' The 繰入金額 writer and the 集計表 writer both receive the same CSK1000.KEN path.
            FDC.産FD繰計国(Path.Combine(gPath, gFold, "CSK1000.KEN"), HtuNo, KenNo)
            ' A CHKCNT of zero after all the writers have run is treated as a failure before any
            ' compression is tried.
            If FDC.CHKCNT = 0 Then Throw New Exception("データの出力に失敗しました。")
            ' LHA32 is run with the "a" command and takes every file in the work folder; the
            ' archive path is inside that same folder.
            Dim p As Process = Process.Start(Server.MapPath("./") & "/bin/LHA32.EXE",
                """a"" ""-r1 -jp0 -c1 -m1 -n1"" """ & Path.Combine(gPath, gFold, LHAFile) & """ """ & Path.Combine(gPath, gFold) & "\*.*""")
            p.WaitForExit()
            Dim exitCode As Long = p.ExitCode
            p.Dispose()
            ' A non-zero exit code from LHA32 is the only sign of a compression failure.
            If exitCode <> 0 Then Throw New Exception("ファイルの圧縮に失敗しました。")
        Catch ex As Exception
            ' On any failure the page logs it and shows the message through PreRender, and returns
            ' without sending a download.
            cm.CyouLog_Put(pm.guserid, HtuNo, HtuNo, TNAME.Text, "産前産後", "データ出力処理（失敗）都道府県レイアウト", "")
            MSG_STR.Value = ex.Message
            Exit Sub
        Finally
            ' Close is called only when DBC is set, so a failure before or inside Open does not
            ' make Close run as well.
            If FDC.DBC IsNot Nothing Then FDC.Close()
        End Try
        cm.CyouLog_Put(pm.guserid, HtuNo, HtuNo, TNAME.Text, "産前産後", "データ出力処理　都道府県レイアウト", "")
        Response.Clear()
        Response.ContentType = "application/octet-stream"
        Response.AddHeader("content-disposition", "attachment; filename=" & LHAFile)
        ' TransmitFile sends the archive straight from disk; the work folder is left in place
        ' after the download.
        Response.TransmitFile(Path.Combine(gPath, gFold, LHAFile))
        Response.Flush()
        ' SuppressContent stops the page markup from being added after the file bytes.
        Response.SuppressContent = True
    End Sub

    Private Sub 読込処理()
        Dim NENDO As String = pm.gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        Dim KenNo As String = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
        Dim UpDir As String = ConfigurationManager.AppSettings("UpPath")
        Dim gWorkPath As String = ConfigurationManager.AppSettings("WorkPath")
        Dim gFold1 As String = "IN_" & KenNo & "_" & Date.Now.ToString("yyyyMMdd_HHmmssfff")
        ' The uploaded name must match exactly, ignoring case, the name that 出力処理 produces for
        ' this year and prefecture; any other file is rejected before anything is saved.
        If "CS" & pm.gﾈﾝﾄﾞ.ToString("yyyy") & KenNo & ".LZH" <> Path.GetFileName(FileUp県.FileName).ToUpper Then
            MSG_STR.Value = pm.gﾈﾝﾄﾞ.ToString("yyyy") & "年度の産前産後データではありません。"
            Exit Sub
        End If
        Dim upName As String = Path.GetFileName(FileUp県.FileName)
        Dim FDC As New FPDCLASSck
        ' bBegin records whether a transaction is open, so the Catch block rolls back only a
        ' transaction that was really begun.
        Dim bBegin As Boolean = False
        Try
            FileUp県.PostedFile.SaveAs(Path.GetFullPath(Path.Combine(UpDir, upName)))
            ' The "e" command extracts the uploaded archive into a new IN_ folder under WorkPath
            ' that is named with a timestamp.
            Dim p As Process = Process.Start(Server.MapPath("./") & "/bin/LHA32.EXE",
                """e"" ""-a1 -r2 -jp0 -c1 -m1 -n1"" """ & Path.GetFullPath(Path.Combine(UpDir, upName)) & """ """ & Path.GetFullPath(Path.Combine(gWorkPath, gFold1)) & """")
            p.WaitForExit()
            Dim exitCode As Long = p.ExitCode
            p.Dispose()
            If exitCode <> 0 Then Throw New Exception("LHAの解凍に失敗しました。")
            '進達情報（年度２桁,都道府県）
            Dim 進達() As String = File.ReadAllText(Path.Combine(gWorkPath, gFold1, "CSSINTAT.KEN"), Encoding.GetEncoding(932)).Split(",")
            ' Split always returns at least one element, so 進達(0) exists; Val lets "05" and "5"
            ' match prefecture 5.
            If 進達(0) <> pm.gﾈﾝﾄﾞ.ToString("yy") OrElse 進達.Length < 2 OrElse Val(進達(1)) <> pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ Then
                Throw New Exception("報告データの年度または都道府県が違います。")
            End If

            FDC.Open()
            FDC.DBC.BeginTransaction()
            bBegin = True
            ' Runs before the four WKIN loads that fill the work tables from the extracted .KEN
            ' files.
            FDC.WORK_SET("0")
            FDC.産001国WKIN(Path.Combine(gWorkPath, gFold1, "CS00100.KEN"))
            FDC.産02国WKIN(Path.Combine(gWorkPath, gFold1, "CS02000.KEN"))
            FDC.産07国WKIN(Path.Combine(gWorkPath, gFold1, "CS07000.KEN"))
            FDC.産繰入国WKIN(Path.Combine(gWorkPath, gFold1, "CSK1000.KEN"))
            国CONTL(FDC, NENDO)
            ' Order inside the transaction: the 前 calls, then the 削 deletes, then the 入 loads, and
            ' last the two 繰入 totals; any exception rolls all of them back.
            FDC.産FD001前(NENDO, KenNo)
            FDC.産FD02前(NENDO, KenNo)
            FDC.産FD07前(NENDO, KenNo)
            FDC.産FD001削()
            FDC.産FD02削()
            FDC.産FD07削()
            FDC.産001国入(NENDO)
            FDC.産02国入(NENDO)
            FDC.産07国入(NENDO)
            FDC.産繰入国入(NENDO)
            FDC.F産繰入計1(NENDO)
            FDC.F産繰入計2(NENDO, KenNo)
            FDC.DBC.CommitTransaction()
            bBegin = False
            ' The extraction folder is deleted only after a successful commit; after a failure it
            ' stays on disk, and the uploaded copy in UpPath is never removed.
            Directory.Delete(Path.Combine(gWorkPath, gFold1), True)
        Catch ex As Exception
            If bBegin Then FDC.DBC.RollbackTransaction()
            cm.CyouLog_Put(pm.guserid, NENDO, NENDO, TNAME.Text, "産前産後", "データ入力処理　都道府県レイアウト（失敗）", "")
            MSG_STR.Value = ex.Message
            Exit Sub
        Finally
            If FDC.DBC IsNot Nothing Then FDC.Close()
        End Try
        cm.CyouLog_Put(pm.guserid, NENDO, NENDO, TNAME.Text, "産前産後", "データ入力処理　都道府県レイアウト（正常終了）", "")
        MSG_STR.Value = "「産前産後」データ入力処理が完了しました。"
    End Sub

    ' 読んだ繰入金額の保険者ごとの CONTL：様式の有無（6:繰入金額 7:様式第２ 8:様式第７）と読込対象（SEL）（未FCNTL2・未FCNTL3・CNTLフラグ）
    Private Sub 国CONTL(FD As FPDCLASSck, NENDO As String)
        ' Collects one prefecture and insurer pair per distinct insurer found in 繰入金額SWK.
        Dim keys As New List(Of String())
        ' When 繰入金額SWK is Nothing the upper bound is -1, so the loop does not run; dimension 1
        ' holds the rows.
        For i As Integer = 0 To If(FD.繰入金額SWK Is Nothing, 0, FD.繰入金額SWK.GetLength(1)) - 1
            ' The first row with an empty insurer number ends the scan.
            If FD.繰入金額SWK(2, i) = "" Then Exit For
            ' Both numbers are padded; prefecture "5" and insurer "12" become {"05", "012"}.
            Dim key() As String = {Val(FD.繰入金額SWK(1, i)).ToString("00"), Val(FD.繰入金額SWK(2, i)).ToString("000")}
            ' Duplicates are judged by insurer number alone, so the prefecture is not part of the
            ' check.
            If Not keys.Exists(Function(k) k(1) = key(1)) Then keys.Add(key)
        Next
        ' 201 rows per entry, and at least one column even when no keys were found; in that case
        ' the column stays unset.
        ReDim FD.CONTL(200, Math.Max(keys.Count - 1, 0))
        For i As Integer = 0 To keys.Count - 1
            ' The control key is "CTL01", then the two-digit year, then the prefecture and
            ' insurer; for example {"05","012"} gives "CTL01" + yy + "05012".
            FD.CONTL(0, i) = "CTL01" & Date.Parse(NENDO).ToString("yy") & keys(i)(0) & keys(i)(1)
            FD.CONTL(1, i) = Date.Parse(NENDO).ToString("yyyyMMdd")
            FD.CONTL(2, i) = keys(i)(0)
            FD.CONTL(3, i) = keys(i)(1)
            FD.CONTL(4, i) = ""
            FD.CONTL(5, i) = ""
            ' Rows 6 to 104 start as "0"; rows 6, 7 and 8 are then set to "1" where the matching
            ' work table has a row for this insurer within this prefecture.
            For j As Integer = 6 To 104
                FD.CONTL(j, i) = "0"
            Next
            FD.CONTL(6, i) = IIf(FD.ワーク有(keys(i)(1), "繰入金額SWK", "保険者番号", "都道府県番号=" & keys(i)(0)), "1", "0")
            FD.CONTL(7, i) = IIf(FD.ワーク有(keys(i)(1), "様式2SWK", "保険者番号", "都道府県番号=" & keys(i)(0)), "1", "0")
            FD.CONTL(8, i) = IIf(FD.ワーク有(keys(i)(1), "様式7SWK", "保険者番号", "都道府県番号=" & keys(i)(0)), "1", "0")
            FD.CONTL(105, i) = ""
            ' Row 105 is set empty and row 106 set to "1"; rows 107 to 200 are not assigned here.
            FD.CONTL(106, i) = "1"
        Next
    End Sub

    Private Sub Page_PreRender(sender As Object, e As EventArgs) Handles Me.PreRender
        If MSG_STR.Value <> "" Then
            ' Single quotes and CR are removed and LF becomes \n, so the message can sit inside a
            ' one-line JavaScript string literal.
            ClientScript.RegisterStartupScript(Me.GetType(), "msg", "alert('" & MSG_STR.Value.Replace("'", "").Replace(vbCr, "").Replace(vbLf, "\n") & "');", True)
        End If
    End Sub

End Class
