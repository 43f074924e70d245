Imports System.Data.Odbc
Imports System.Web.UI.WebControls
Partial Public Class 基menu1
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            If Request.Cookies("klparam") IsNot Nothing Then
                Dim klparam As String

                Dim parameters() As String
                klparam = ClsCommon2.引数確認(Request.Cookies("klparam").Value)
                parameters = klparam.Split(","c)
                ' Fewer than nine fields leaves the cookie untouched, and the page falls back to
                ' whatever Session("Param") already holds.
                If parameters.Length >= 9 Then
                    Dim gDB As Integer = 0
                    ' Comparing a string with Nothing in VB also matches "", so an empty first
                    ' field skips every assignment. pm is still filled from the current field
                    ' values, and gDB stays 0, which gives the DSN "kl000".
                    If parameters(0) <> Nothing Then
                        guserid = parameters(0)
                        ' CInt and CDate throw on text they cannot convert. The general Catch at
                        ' the end then logs the error and shows it, and the session is left
                        ' unchanged.
                        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = CInt(parameters(1))
                        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(parameters(2))
                        gﾈﾝｹﾞﾂ = CDate(parameters(3))
                        gﾈﾝﾄﾞ = CDate(parameters(4))
                        gdiv = CInt(parameters(5))
                        gken = parameters(6)
                        ggap = parameters(7)
                        gDB = CInt(parameters(8))
                        ' Positions 10 and 12 are optional. Positions 9 and 11 are not read here.
                        If parameters.Length > 10 Then gopt2 = parameters(10)
                        If parameters.Length > 12 Then gopt3 = parameters(12)
                    End If

                    ' Expiring the cookie means the parameters are consumed once. Later requests
                    ' get them from the session.
                    Response.Cookies("klparam").Value = Nothing
                    Response.Cookies("klparam").Expires = DateTime.Now.AddDays(-1)
                    pm.gklpara = klparam
                    pm.guserid = guserid
                    pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                    pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                    pm.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
                    pm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                    pm.gdiv = gdiv
                    pm.gmenu = gmenu
                    pm.gmenu1 = gmenu1
                    pm.gmenu2 = gmenu2
                    pm.gmenu3 = gmenu3
                    pm.gken = gken
                    pm.ggap = ggap
                    pm.gopt2 = gopt2
                    pm.gopt3 = gopt3
                    ' The ikbn and skbn fields are reset on every cookie hand-off, so values from
                    ' an earlier menu pass do not carry over.
                    pm.gikbn1 = 0
                    pm.gikbn2 = 0
                    pm.gikbn3 = 0
                    pm.gskbn1 = String.Empty
                    pm.gskbn2 = String.Empty
                    pm.gskbn3 = String.Empty

                    Session("Param") = pm
                    ' gDB is zero-padded to three digits. For example, 5 gives "kl005".
                    Session("DSN") = "kl" & gDB.ToString("d3")

                End If

            End If

            ' With neither a valid cookie nor a stored Param, the session is treated as timed out.
            If Session("Param") Is Nothing Then

                Dim ipadd As String = System.Web.HttpContext.Current.Request.UserHostAddress
                Dim br As String = Request.Browser.Browser & Request.Browser.Version
                ' The session USERID, when present, takes precedence over guserid.
                Dim sr As String = guserid
                If Session("USERID") IsNot Nothing Then
                    sr = CStr(Session("USERID"))
                End If

                Dim msg As String = "USERIP=" + ipadd + " BROWSER=" + br + " SSID=" + Session.SessionID + " USER=" + sr
                cm.LogWrite(msg + " 基MENU1_timeout")
                ' Response.Redirect ends the response by raising ThreadAbortException. The first
                ' Catch swallows it, so a timeout is not reported as an error.
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")

            Else
                pm = CType(Session("Param"), ClsCommon.Param_Struct)
            End If

            ' The page-level fields are refilled on every request, postbacks included. Prs_有無Set
            ' reads gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ from them.
            gklpara = pm.gklpara
            guserid = pm.guserid
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
            gdiv = pm.gdiv
            gken = pm.gken
            ggap = pm.ggap
            gopt2 = pm.gopt2
            gopt3 = pm.gopt3
            gmenu = pm.gmenu
            gmenu1 = pm.gmenu1
            gmenu2 = pm.gmenu2
            gmenu3 = pm.gmenu3
            gikbn1 = pm.gikbn1
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3
            gskbn1 = pm.gskbn1
            gskbn2 = pm.gskbn2
            gskbn3 = pm.gskbn3

            ' The control setup below runs only on the first request. On postbacks, view state
            ' keeps these settings.
            If Not IsPostBack() Then

                NENDO.ReadOnly = True
                TCD.ReadOnly = True
                TNM.ReadOnly = True
                ' Only ggap "1" makes the insurer code editable with a white background. Any other
                ' value locks it and tints it yellow.
                If ggap = "1" Then
                    HCD.ReadOnly = False
                    HCD.BackColor = Drawing.Color.White
                Else
                    HCD.ReadOnly = True
                    HCD.BackColor = Drawing.Color.FromArgb(255, 255, 192) '薄黄色
                End If

                HNM.ReadOnly = True
                ' For exactly 2019/01/01, five months are added before the wareki conversion, so
                ' the label is built from 2019/06/01. Every other year is converted as it is.
                If gﾈﾝﾄﾞ = CDate("2019/01/01") Then
                    NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
                Else
                    NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
                End If
                ' "00" pads the prefecture number. For example, 5 becomes "05", and the padded
                ' text is then placed in the lookup condition.
                TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
                TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")

                ' "000" pads the insurer number. For example, 7 becomes "007".
                HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
                HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

                状況1.ReadOnly = True
                状況2.ReadOnly = True
                状況3.ReadOnly = True
                状況4.ReadOnly = True
                状況5.ReadOnly = True
                矢1.ReadOnly = True
                矢2.ReadOnly = True
                矢3.ReadOnly = True
                矢4.ReadOnly = True

                複保.Visible = False
                複数保険者設定.Visible = False
                処理2.Checked = True

                ﾁｪｯｸ日時.ForeColor = Drawing.Color.Black
                印刷日時.ForeColor = Drawing.Color.Black

                処理1.AutoPostBack = True
                処理2.AutoPostBack = True
                処理3.AutoPostBack = True
                処理4.AutoPostBack = True
                処理5.AutoPostBack = True
                処理6.AutoPostBack = True

                Dim dba As New OdbcDbIf
                dba.Connect("kokuho", "kokuho", "kokuho", -1)

                ' The environment flag is written once per first load, and the connection is
                ' closed right after.
                dba.ExecuteSql("UPDATE 運用環境 SET SYSTEM = 1;", -1)

                dba.Disconnect()

            End If

            ' Mn is created once per session. Processing option 1 is chosen, and all selection
            ' flags are set to 0.
            If Session("基menu1") Is Nothing Then
                Mn.処理F = 1
                Mn.県計F = 0
                Mn.複保F = 0
                Mn.継続F = ""
                Mn.再設F = 0
                For i As Integer = 1 To 選択数
                    ' ReDim Preserve grows the array one slot at a time. The upper bound ends at
                    ' 選択数, and slot 0 is never set.
                    ReDim Preserve Mn.選択F(i)
                    Mn.選択F(i) = 0
                Next
                Session("基menu1") = Mn
            Else
                Mn = CType(Session("基menu1"), ClsCommon.MenuF)
                ' 再設F=1 asks for one restore of the saved radio and checkbox state. It is cleared
                ' again below, so later loads do not overwrite what the user changes.
                If Mn.再設F = 1 Then
                    ' A 処理F outside 1 to 6 leaves the radio buttons as they are.
                    Select Case Mn.処理F
                        Case 1
                            処理1.Checked = True
                            処理2.Checked = False
                            処理3.Checked = False
                            処理4.Checked = False
                            処理5.Checked = False
                            処理6.Checked = False
                        Case 2
                            処理1.Checked = False
                            処理2.Checked = True
                            処理3.Checked = False
                            処理4.Checked = False
                            処理5.Checked = False
                            処理6.Checked = False
                        Case 3
                            処理1.Checked = False
                            処理2.Checked = False
                            処理3.Checked = True
                            処理4.Checked = False
                            処理5.Checked = False
                            処理6.Checked = False
                        Case 4
                            処理1.Checked = False
                            処理2.Checked = False
                            処理3.Checked = False
                            処理4.Checked = True
                            処理5.Checked = False
                            処理6.Checked = False
                        Case 5
                            処理1.Checked = False
                            処理2.Checked = False
                            処理3.Checked = False
                            処理4.Checked = False
                            処理5.Checked = True
                            処理6.Checked = False
                        Case 6
                            処理1.Checked = False
                            処理2.Checked = False
                            処理3.Checked = False
                            処理4.Checked = False
                            処理5.Checked = False
                            処理6.Checked = True
                    End Select
                    If Mn.複保F = 1 Then
                        複保.Checked = True
                    Else
                        複保.Checked = False
                    End If
                    For i As Integer = 1 To 選択数
                        If Mn.選択F(i) = 1 Then
                            ' The checkbox ID is built from the index. For example, i=3 gives
                            ' "SEL_003". Each flagged index needs a matching control, because a
                            ' Nothing result throws here.
                            Dim objCheckbox As CheckBox = CType(Page.FindControl("SEL_" & i.ToString("000")), CheckBox)
                            objCheckbox.Checked = True
                        End If
                    Next
                End If
                ' Mn is written back even when no restore ran, so the cleared flag persists.
                Mn.再設F = 0
                Session("基menu1") = Mn
            End If

            ' The system lock is fetched only for option values "1" and "2".
            If gopt3 = "1" Or gopt3 = "2" Then
                gLock = SysLock_Get()
            End If


            'メニューに対する状況設定
            Prs_有無Set()
            ' These calls run on every request, after the session values and Mn have been
            ' restored. Prs_有無Set, called just before them, reads Mn.複保F and the year and codes.
            Prs_状況Set()
            Prs_ボタンCtrl()

        Catch taex As System.Threading.ThreadAbortException
            'Response.End時のエラーをキャッチ

        Catch ex As Exception

            Dim ipadd As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim br As String = Request.Browser.Browser & Request.Browser.Version
            ' On the error path, guserid may be empty if the failure happened before the restore.
            ' The session USERID is used in that case.
            Dim sr As String = guserid
            If sr = "" Then
                If Session("USERID") IsNot Nothing Then
                    sr = CStr(Session("USERID"))
                End If
            End If

            ' ex.Source is added to the message to show which component raised the error.
            cm.LogWrite("USERIP=" + ipadd + " BROWSER=" + br + " USER=" + sr + " 基MENU1_Page_Load " + " " + ex.Source + ":" + ex.Message)
            JMsgBox("基MENU1_Page_Load", ex.Message)

        End Try

    End Sub

End Class
