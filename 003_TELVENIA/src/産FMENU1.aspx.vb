''' <summary>
''' 産前産後のデータ入力（未FMENU1 の市町村読込と同じ流れ）：圧縮ファイル（.lzh/.zip、中に CSCONTL と CS00100/CS02000/CS07000）を
''' 受け取って作業フォルダへ解凍し、制御ファイルを読んで Session("産FMENU1R") に置き、HK実行中 で読み込む。
''' </summary>
Partial Public Class 産FMENU1
    Inherits System.Web.UI.Page

    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct
    Dim ky As New cls共有

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        End If
        pm = Session("Param")
        If Not IsPostBack Then
            年度.Text = cm.GetWareki(pm.gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            TCD.Text = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNAME.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            HCD.Text = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNAME.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            '読込処理（HK実行中）からの戻り
            If Session("産FMENU1R") IsNot Nothing Then
                ky.FMENU1R = Session("産FMENU1R")
                MSG_STR.Value = ky.FMENU1R.MES
                Session.Remove("産FMENU1R")
            End If
        End If
    End Sub

    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Response.Redirect(pm.gmenu)
    End Sub

    Protected Sub 市町村読込実行_Click(sender As Object, e As EventArgs) Handles 市町村読込実行.Click
        Dim PATH_Work As String = ConfigurationManager.AppSettings("WorkPath")
        Dim WW_TCD As String = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
        Dim WW_HCD As String = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
        Dim ext As String = Path.GetExtension(FileUp市.FileName).ToLower()
        If ext <> ".lzh" And ext <> ".zip" Then
            MSG_STR.Value = "圧縮ファイルを選択して下さい。"
            Exit Sub
        End If
        Dim stamp As String = Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmssfff")
        Dim upName As String = "DATA_" & WW_TCD & WW_HCD & "_" & stamp & "up" & ext
        Dim PATH_Folder1 As String = "IN_" & WW_TCD & WW_HCD & "_" & stamp
        Dim FD As New FPDCLASSck
        Try
            FileUp市.PostedFile.SaveAs(Path.GetFullPath(Path.Combine(PATH_Work, upName)))
            If ext = ".zip" Then
                System.IO.Compression.ZipFile.ExtractToDirectory(Path.Combine(PATH_Work, upName), Path.Combine(PATH_Work, PATH_Folder1), System.Text.Encoding.GetEncoding("shift_jis"))
            Else
                Dim PRC As System.Diagnostics.Process = System.Diagnostics.Process.Start(Server.MapPath("./") & "/bin/LHA32.EXE",
                    """e"" ""-a1 -r2 -jp0 -c1 -m1 -n1"" """ & Path.GetFullPath(Path.Combine(PATH_Work, upName)) & """ """ & Path.GetFullPath(Path.Combine(PATH_Work, PATH_Folder1)) & """")
                PRC.WaitForExit()
                If PRC.ExitCode <> 0 Then
                    MSG_STR.Value = "読込に失敗しました。"
                    cm.CyouLog_Put(pm.guserid, pm.gﾈﾝﾄﾞ, pm.gﾈﾝﾄﾞ, HNAME.Text, "産前産後", "データ入力：LHA解凍エラー:" & FileUp市.FileName, "")
                    Exit Sub
                End If
            End If

            FD.Open(Session("DSN"))
            FD.WORK_SET("0")
            If FD.産CNT1入(Path.Combine(PATH_Work, PATH_Folder1, "CSCONTL")) = False Then
                MSG_STR.Value = "産前産後のデータではありません。確認して下さい。"
                Exit Sub
            End If
            FD.産CNT2入(Path.Combine(PATH_Work, PATH_Folder1, "CSCONTL"))
            FD.CNTWK更()

            '読込対象（ﾈｯﾄﾜｰｸＦ DIV='S'）：この保険者
            Using con As New OdbcConnection("DSN=" & Session("DSN") & ";UID=kokuho;PWD=kokuho")
                con.Open()
                For Each sql As String In {"DELETE FROM ﾈｯﾄﾜｰｸＦ WHERE NENDO = ? AND TCD = ? AND HCD = ? AND DIV = 'S'",
                                           "INSERT INTO ﾈｯﾄﾜｰｸＦ (NENDO, TCD, HCD, DIV, 読込Ｆ) VALUES (?, ?, ?, 'S', 1)"}
                    Using cmd As New OdbcCommand(sql, con)
                        cmd.Parameters.Add("NENDO", OdbcType.Date).Value = pm.gﾈﾝﾄﾞ
                        cmd.Parameters.Add("TCD", OdbcType.Int).Value = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                        cmd.Parameters.Add("HCD", OdbcType.Int).Value = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using

            ky.FMENU1R.Initialize()
            ky.FMENU1R.KILLBUF = {upName}
            ky.FMENU1R.IN_CNT = 0
            ky.FMENU1R.pPath = PATH_Work
            ky.FMENU1R.pFold1 = PATH_Folder1
            ky.FMENU1R.CONTLWK = FD.CONTLWK
            Session("産FMENU1R") = ky.FMENU1R
        Catch ex As Exception
            cm.CyouLog_Put(pm.guserid, pm.gﾈﾝﾄﾞ, pm.gﾈﾝﾄﾞ, HNAME.Text, "産前産後", "データ入力処理（失敗）", "")
            MSG_STR.Value = ex.Message
            Exit Sub
        Finally
            If FD.DBC IsNot Nothing Then FD.Close()
        End Try
        cm.CyouLog_Put(pm.guserid, pm.gﾈﾝﾄﾞ, pm.gﾈﾝﾄﾞ, HNAME.Text, "産前産後", "読込処理", "")
        '読込処理,運用(1:保険者),労災データ区分,項目数変換,ログの名称
        Response.Redirect("HK実行中.aspx?P=I1,1,0,0," & HNAME.Text, False)
    End Sub

    Private Sub Page_PreRender(sender As Object, e As EventArgs) Handles Me.PreRender
        If MSG_STR.Value <> "" Then
            ClientScript.RegisterStartupScript(Me.GetType(), "msg", "alert('" & MSG_STR.Value.Replace("'", "").Replace(vbCr, "").Replace(vbLf, "\n") & "');", True)
        End If
    End Sub

End Class
