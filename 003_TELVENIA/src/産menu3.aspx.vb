''' <summary>
''' 産前産後の都道府県メニュー（未menu3 と同じ流れ）：集計保険者選択（産集計選択）、集計処理（処理1：ClsSumm）、
''' 繰入金額集計表の印刷（処理2：SPRINT.aspx?P=SK）、データ入出力（産FMENU2）、保険者処理（選んだ保険者で 産menu1）。
''' </summary>
Partial Public Class 産menu3
    Inherits System.Web.UI.Page

    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct()
    Dim san As New ClsSan
    ''' <summary>
    ''' Insurer range 1 to 887 for the selection list of insurers in this prefecture.
    ''' </summary>
    Const StHcd全 = 1
    Const EdHcd全 = 887

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        If Request.Cookies("klparam") IsNot Nothing Then
            Dim val As String = ClsCommon2.引数確認(Request.Cookies("klparam").Value)
            Dim arval() As String = val.Split(",")
            ' Same cookie handling as the insurer menu: parse the cookie, store the session
            ' parameters and the DSN, then expire the cookie.
            If arval.Length >= 9 AndAlso arval(0) <> Nothing Then
                pm.gklpara = val
                pm.guserid = arval(0)
                pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = arval(1)
                pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = arval(2)
                pm.gﾈﾝｹﾞﾂ = arval(3)
                pm.gﾈﾝﾄﾞ = arval(4)
                pm.gdiv = arval(5)
                pm.gken = arval(6)
                pm.ggap = arval(7)
                If arval.Length > 10 Then pm.gopt2 = arval(10)
                If arval.Length > 12 Then pm.gopt3 = arval(12)
                pm.gmenu = "産menu3.aspx"
                Session("Param") = pm
                Session("DSN") = "kl" & CInt(arval(8)).ToString("d3")
            End If
            Response.Cookies("klparam").Value = Nothing
            Response.Cookies("klparam").Expires = DateTime.Now.AddDays(-1)
        End If

        If Session("Param") Is Nothing Then
            cm.LogWrite("USERIP=" & Request.UserHostAddress & " SSID=" & Session.SessionID & " 産MENU3_timeout")
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        End If
        pm = Session("Param")

        If Not IsPostBack Then
            NENDO.Text = cm.GetWareki(pm.gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            TCD.Text = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            ' The list uses the DSN set from the cookie; the query is parameterized with the
            ' prefecture and the insurer range.
            Using con As New OdbcConnection("DSN=" & Session("DSN") & ";UID=kokuho;PWD=kokuho"),
                  cmd As New OdbcCommand("SELECT HCD, HNM FROM 保険者マスタ WHERE TCD = ? AND HCD BETWEEN ? AND ? ORDER BY HCD", con)
                cmd.Parameters.Add("TCD", OdbcType.Int).Value = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                cmd.Parameters.Add("SHCD", OdbcType.Int).Value = StHcd全
                cmd.Parameters.Add("EHCD", OdbcType.Int).Value = EdHcd全
                con.Open()
                Using dr As OdbcDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        ' Item text is the padded code and name, such as "012 " + name; the value
                        ' is the raw HCD that 保険者処理_Click reads.
                        HCD.Items.Add(New ListItem(CInt(dr("HCD")).ToString("000") & " " & dr("HNM").ToString(), dr("HCD").ToString()))
                    End While
                End Using
            End Using
            処理1.Checked = True

            '運用環境：都道府県（未menu3 と同じ。産FMENU1 の読込は保険者の報告を選んで読む）
            Dim odbc As New OdbcDbIf
            odbc.Connect("kokuho", "kokuho", "kokuho", -1)
            ' This UPDATE has no WHERE clause, so it sets SYSTEM to 2 on every row of 運用環境.
            odbc.ExecuteSql("UPDATE 運用環境 SET SYSTEM = 2;", -1)
            odbc.Disconnect()
            ' Unlike the insurer menu, these setup calls run only on the first load and not on
            ' postbacks.
            san.産集計選択作成(pm.gﾈﾝﾄﾞ, pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)              '集計する保険者（はじめは全て）と都道府県の状況の行（未menu3 と同じ）
            san.産SK作(pm.gﾈﾝﾄﾞ, pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        End If
    End Sub

    Protected Sub 県01_Click(sender As Object, e As EventArgs) Handles 県01.Click
        pm.gmenu = "産menu3.aspx"
        ' Insurer 0 marks prefecture-level processing and is stored in the session before either
        ' branch runs.
        pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0
        Session("Param") = pm
        If 処理1.Checked Then                                       '集計処理（MSUMM の Sum01 と同じ順）
            Dim sm As New ClsSumm
            Try
                sm.Open()
                sm.gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
                sm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                sm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0
                ' Fixed order: delete the prefecture rows, create and update the 繰入 rows, run the
                ' three 集 steps, then 産SK集.
                sm.産県削()
                sm.産繰作()
                sm.産繰更()
                sm.産繰集1()
                sm.産繰集2()
                sm.産繰集3()
                san.産SK集(pm.gﾈﾝﾄﾞ, pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
                cm.CyouLog_Put(pm.guserid, pm.gﾈﾝﾄﾞ, pm.gﾈﾝﾄﾞ, TNM.Text, "産前産後", "集計処理（繰入金額集計表）", "")
                JMsgBox("集計処理", "集計処理が完了しました。")
            Catch ex As Exception
                cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, Request.UserHostAddress, Request.Browser.Browser, pm.guserid, "産menu3", "県01_Click", ex.Source, ex.Message))
                JMsgBox("集計処理", ex.Message)
            Finally
                ' Close is called only when the connection object exists, so a failed Open does
                ' not also fail in Close.
                If sm.DbIf IsNot Nothing Then sm.Close()
            End Try
        End If
        If 処理2.Checked Then                                       '印刷処理
            ' The print window opens on the client after this postback, while 産SK印 and the log
            ' entry run now on the server.
            Window_Open("SPRINT.aspx?P=SK", "繰入金額集計表")
            san.産SK印(pm.gﾈﾝﾄﾞ, pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
            cm.CyouLog_Put(pm.guserid, pm.gﾈﾝﾄﾞ, pm.gﾈﾝﾄﾞ, TNM.Text, "産前産後", "印刷処理（繰入金額集計表）", "")
        End If
    End Sub

    Protected Sub 保険者処理_Click(sender As Object, e As EventArgs) Handles 保険者処理.Click
        ' The selected raw HCD becomes the current insurer, and gmenu makes the insurer menu
        ' return here.
        pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(HCD.SelectedValue)
        pm.gmenu = "産menu3.aspx"
        Session("Param") = pm
        Response.Redirect("産menu1.aspx")
    End Sub

    Protected Sub 集計保険者選択_Click(sender As Object, e As EventArgs) Handles 集計保険者選択.Click
        pm.gmenu = "産menu3.aspx"
        Session("Param") = pm
        Response.Redirect("産集計選択.aspx")
    End Sub

    Protected Sub データ入出力_Click(sender As Object, e As EventArgs) Handles データ入出力.Click
        pm.gmenu = "産menu3.aspx"
        Session("Param") = pm
        Response.Redirect("産FMENU2.aspx")
    End Sub

    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Response.Cookies("klparam").Value = pm.gklpara
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        ' Redirect with False lets the request finish, so the restored cookie is sent with the
        ' response.
        Response.Redirect("../KLKYO/KLMENU.aspx", False)
    End Sub

    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ClientScript.RegisterStartupScript(Me.GetType(), "open", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ClientScript.RegisterStartupScript(Me.GetType(), "msg", "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub

End Class
