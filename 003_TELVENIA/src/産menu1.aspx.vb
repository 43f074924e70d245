''' <summary>
''' 産前産後のメニュー（未menu1 と同じ流れ）：入力（処理2）、印刷（処理4 SPRINT）、ＣＳＶ出力（処理5）、データ入出力（産FMENU1）。
''' </summary>
Partial Public Class 産menu1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Local copies of the session fields, refreshed from pm on every load and used by all the
    ''' handlers.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝﾄﾞ As Date
    Dim gklpara As String = ""

    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct()
    Dim san As New ClsSan
    Dim kou As New ClsKousin
    Dim Psel As New ClsCommon.PriSel_Struct                         '印刷選択用
    ''' <summary>
    ''' Number of forms; Psel.Sel uses indexes 1 to 選択数, and 様式_Click numbers the forms 1 to 3.
    ''' </summary>
    Const 選択数 = 3
    ''' <summary>
    ''' Insurer range 1 to 299, passed to every ClsSan and ClsMaem call on this page.
    ''' </summary>
    Const StHcd市 = 1
    Const EdHcd市 = 299

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        If Request.Cookies("klparam") IsNot Nothing Then
            Dim val As String = ClsCommon2.引数確認(Request.Cookies("klparam").Value)
            Dim arval() As String = val.Split(",")
            ' At least nine fields are needed because arval(8) becomes the DSN; for example "7"
            ' gives "kl007".
            If arval.Length >= 9 AndAlso arval(0) <> Nothing Then
                'ユーザーID,道府県番号,保険者番号,年月,年度,区分,県,市組,道府県名,保険者名,初期ロック解除,new-1,2,pass,opt-1,2,3,4,5=Nothing
                pm.gklpara = val
                pm.guserid = arval(0)
                pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = arval(1)
                pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = arval(2)
                pm.gﾈﾝｹﾞﾂ = arval(3)
                pm.gﾈﾝﾄﾞ = arval(4)
                pm.gdiv = arval(5)
                pm.gken = arval(6)
                pm.ggap = arval(7)
                ' Optional fields are read only when the cookie has enough fields: index 10 needs
                ' 11 fields and index 12 needs 13.
                If arval.Length > 10 Then pm.gopt2 = arval(10)
                If arval.Length > 12 Then pm.gopt3 = arval(12)
                pm.gmenu = "産menu1.aspx"
                Session("Param") = pm
                Session("DSN") = "kl" & CInt(arval(8)).ToString("d3")
            End If
            ' The cookie is expired at once, so a later request falls back to the session instead
            ' of reading it again.
            Response.Cookies("klparam").Value = Nothing
            Response.Cookies("klparam").Expires = DateTime.Now.AddDays(-1)
        End If

        If Session("Param") Is Nothing Then
            cm.LogWrite("USERIP=" & Request.UserHostAddress & " SSID=" & Session.SessionID & " 産MENU1_timeout")
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        End If
        pm = Session("Param")
        gklpara = pm.gklpara
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ

        ' The lock is looked up only for option 3 values "1" and "2"; otherwise gLock keeps the
        ' value already in the session.
        If pm.gopt3 = "1" Or pm.gopt3 = "2" Then                    'オプション３(1:モニター 2:デモ)　の時，締めた年度は読込専用
            pm.gLock = SysLock_Get()
            Session("Param") = pm
        End If

        If Not IsPostBack Then
            NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & TCD.Text & " AND HCD = " & HCD.Text, "")
            処理2.Checked = True
        End If
        Try
            ' These calls run on every load, including postbacks, and before Prs_状況Set, so the
            ' status labels reflect the rows they create; a failure shows an alert but still
            ' renders the page.
            san.産AN作成(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, StHcd市, EdHcd市)
            san.産AN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, StHcd市, EdHcd市)
            san.産様作(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, StHcd市, EdHcd市)        '印刷と出力が読む様式の選択（読込と同じく有無表から）
            san.産様更(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, StHcd市, EdHcd市)
            san.産S作(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, StHcd市, EdHcd市)
            Prs_状況Set()
        Catch ex As Exception
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, Request.UserHostAddress, Request.Browser.Browser, guserid, "産menu1", "Page_Load", ex.Source, ex.Message))
            JMsgBox("産MENU1_Page_Load", ex.Message)
        End Try
    End Sub

    '有無（産前有無表 × 産様式選択表）とチェック・印刷日時（調状況Ｆ DIV='S'）の表示
    Private Sub Prs_状況Set()
        Dim con As New OdbcDbIf
        con.Connect("kokuho", "kokuho", "kokuho", -1)
        Try
            ' LEFT JOIN leaves the 産様式選択表 columns null when there is no selection row; "無" is
            ' shown only when a form is selected (1) and its matching flag is 0.
            Dim rs As OdbcDataReader = con.ExecuteSql2("SELECT U.FLG01, U.FLG02, U.FLG03, Y.Y繰入金額, Y.Y02, Y.Y07 FROM 産前有無表 AS U" &
                " LEFT JOIN 産様式選択表 AS Y ON U.NENDO = Y.NENDO AND U.TCD = Y.TCD AND U.HCD = Y.HCD" &
                " WHERE U.NENDO = '" & gﾈﾝﾄﾞ & "' AND U.TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND U.HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & ";", -1)
            If rs.Read() Then
                有無繰入.Text = IIf(Not IsDBNull(rs("Y繰入金額")) AndAlso rs("Y繰入金額") = 1 And rs("FLG01") = 0, "無", "")
                有無Y02.Text = IIf(Not IsDBNull(rs("Y02")) AndAlso rs("Y02") = 1 And rs("FLG02") = 0, "無", "")
                有無Y07.Text = IIf(Not IsDBNull(rs("Y07")) AndAlso rs("Y07") = 1 And rs("FLG03") = 0, "無", "")
            End If
            rs.Dispose()
            rs = con.ExecuteSql2("SELECT * FROM 調状況Ｆ WHERE NENDO = '" & gﾈﾝﾄﾞ & "' AND TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & " AND DIV = 'S';", -1)
            If rs.Read() Then
                ﾁｪｯｸ日時.Text = If(IsDate(rs("ﾁｪｯｸ日付")), Format(rs("ﾁｪｯｸ日付"), "yyyy/MM/dd ") & rs("ﾁｪｯｸ時間").ToString(), "")
                印刷日時.Text = If(IsDate(rs("印刷日付")), Format(rs("印刷日付"), "yyyy/MM/dd ") & rs("印刷時間").ToString(), "")
            End If
            rs.Dispose()
        Finally
            ' Disconnect is in Finally, so the connection is released even when a query or a field
            ' read throws.
            con.Disconnect()
        End Try
    End Sub

    Protected Sub 様繰入_Click(sender As Object, e As EventArgs) Handles 様繰入.Click
        様式_Click(1, "産繰入金額画.aspx", "繰入金額算出基礎表", "産繰入.csv")
    End Sub

    Protected Sub 様02_Click(sender As Object, e As EventArgs) Handles 様02.Click
        様式_Click(2, "産02画.aspx", "様式第２", "産様2.csv")
    End Sub

    Protected Sub 様07_Click(sender As Object, e As EventArgs) Handles 様07.Click
        様式_Click(3, "産07画.aspx", "様式第７", "産様7.csv")
    End Sub

    Private Sub 様式_Click(ByVal p番号 As Integer, ByVal p画面 As String, ByVal p様式名 As String, ByVal pCsv As String)
        pm.gmenu = "産menu1.aspx"
        pm.gikbn1 = 0
        Session("Param") = pm
        ' Only one of the three processing radios can take effect: Response.Redirect here ends the
        ' request before the print and CSV branches.
        If 処理2.Checked Then                                       '入力処理
            ' When the year is locked, no rows are created or updated, but the user is still sent
            ' to the input screen.
            If pm.gLock = 0 Then
                Dim mae As New ClsMaem                              '行の無い保険者・年度の様式の行を作る（未menu1 と同じ）
                mae.Open()
                ' p番号 - 1 indexes the table names, so form 2 uses "様式2S".
                mae.MIS前({"繰入金額S", "様式2S", "様式7S"}(p番号 - 1), gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, StHcd市, EdHcd市)
                mae.Close()
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                Select Case p番号
                    Case 1 : kou.産繰入金額更(0)
                    Case 2 : kou.産02更(0)
                    Case 3 : kou.産07更(0)
                End Select
                kou.Close()
            End If
            Response.Redirect(p画面)
        End If
        If 処理4.Checked Then                                       '印刷処理
            ' Sel is resized to 1..選択数 and only the chosen form is set to 1; p番号 2 gives Sel(1)=0,
            ' Sel(2)=1, Sel(3)=0.
            For i = 1 To 選択数
                ReDim Preserve Psel.Sel(i)
                Psel.Sel(i) = IIf(i = p番号, 1, 0)
            Next
            Session("PriSel") = Psel
            ' The print window opens on the client only after this postback completes; the server
            ' then runs 産S印, logs the print and refreshes the status labels.
            Window_Open("SPRINT.aspx?P=S", p様式名 & "印刷")
            san.産S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, StHcd市, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "産前産後", "印刷処理（" & p様式名 & "）", "")
            Prs_状況Set()
        End If
        If 処理5.Checked Then                                       'ＣＳＶ出力処理
            CSV出力処理(p番号, p様式名, pCsv)
        End If
    End Sub

    Private Sub CSV出力処理(ByVal p番号 As Integer, ByVal p様式名 As String, ByVal pCsv As String)
        Dim csvcs As New ClsCsvcs
        Dim wnendo As String = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        ' Prefecture and insurer are joined without padding, so 5 and 12 give "OUT_512_" followed
        ' by the timestamp.
        Dim wFolder As String = Path.Combine(ConfigurationManager.AppSettings("WorkPath"), "OUT_" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & "_" & DateTime.Now.ToString("yyyyMMdd_HHmmssfff"))
        Directory.CreateDirectory(wFolder)
        Try
            csvcs.Open()
            ' CHKCNT is reset before the writer runs and read after Close to tell an empty export
            ' from a real one.
            csvcs.CHKCNT = 0
            Select Case p番号
                Case 1 : csvcs.産繰入金額CSV出力(0, Path.Combine(wFolder, pCsv), wnendo, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
                Case 2 : csvcs.産2CSV出力(0, Path.Combine(wFolder, pCsv), wnendo, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
                Case 3 : csvcs.産7CSV出力(0, Path.Combine(wFolder, pCsv), wnendo, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
            End Select
        Catch ex As Exception
            cm.CyouLog_Put(guserid, wnendo, wnendo, HNM.Text, "産前産後", "ＣＳＶ出力処理（" & p様式名 & "）（失敗）", "")
            JMsgBox("ＣＳＶ出力処理", ex.Message)
            Exit Sub
        Finally
            csvcs.Close()
        End Try
        If csvcs.CHKCNT = 0 Then
            JMsgBox("ＣＳＶ出力処理", "出力対象のデータが有りませんでした。")
            Exit Sub
        End If
        cm.CyouLog_Put(guserid, wnendo, wnendo, HNM.Text, "産前産後", "ＣＳＶ出力処理（" & p様式名 & "）（正常終了）", "")
        Response.Clear()
        Response.ContentType = "application/octet-stream"
        ' The file name is URL-encoded because the CSV names contain Japanese characters.
        Response.AddHeader("content-disposition", "attachment; filename=" + HttpUtility.UrlEncode(pCsv))
        Response.TransmitFile(Path.Combine(wFolder, pCsv))
        ' Response.End stops page processing, so no markup follows the file.
        Response.End()
    End Sub

    Private Sub データ入出力_Click(sender As Object, e As EventArgs) Handles データ入出力.Click
        pm.gmenu = "産menu1.aspx"
        ' Stores the ﾁｪｯｸ未Ｆ flag of this insurer's DIV 'S' status row in gikbn1 for the data I/O
        ' page.
        pm.gikbn1 = Convert.ToInt32(cm.Refer2("調状況Ｆ", "ﾁｪｯｸ未Ｆ", "NENDO='" & gﾈﾝﾄﾞ & "' AND TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & " AND DIV='S'", ""))
        Session("Param") = pm
        Response.Redirect("産FMENU1.aspx")
    End Sub

    Private Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        ' Restores the original parameter string in the cookie for one day so the outer menu can
        ' read it; Redirect with False does not end the request.
        Response.Cookies("klparam").Value = gklpara
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        Response.Redirect("../KLKYO/KLMENU.aspx", False)
    End Sub

    'ロックの時 1を返す（KLSYSLOCK の TELVENIA_YM 年度までが締め）
    Private Function SysLock_Get() As Integer
        ' Returns 1 when the TELVENIA_YM value for this prefecture and the user's insurer, read as
        ' January 1 of that year, is on or after the current fiscal year date.
        Using con As New OdbcConnection("DSN=klkyo;UID=kokuho;PWD=kokuho"),
              cmd As New OdbcCommand("SELECT TELVENIA_YM FROM KLSYSLOCK WHERE TELVENIA = 1 AND TCD = ? AND HCD = (SELECT HCD FROM KLUSER WHERE ID = ?)", con)
            cmd.Parameters.Add("TCD", OdbcType.Int).Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' A missing user id is sent as an empty string, so the query always has a value for
            ' this parameter.
            cmd.Parameters.Add("ID", OdbcType.VarChar).Value = If(guserid, "")
            con.Open()
            Dim ym As Object = cmd.ExecuteScalar()
            If ym IsNot Nothing AndAlso Not IsDBNull(ym) AndAlso IsDate(ym & "/01/01") AndAlso Date.Parse(ym & "/01/01") >= gﾈﾝﾄﾞ Then Return 1
        End Using
        Return 0
    End Function

    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ClientScript.RegisterStartupScript(Me.GetType(), "open", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and quotes are stripped from the detail so it stays a valid single-quoted
        ' JavaScript literal; pMsg1 is used as given.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ClientScript.RegisterStartupScript(Me.GetType(), "msg", "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub

End Class
