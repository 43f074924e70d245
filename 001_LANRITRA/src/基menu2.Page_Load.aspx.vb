Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基menu2
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Runs on every request. It moves the cookie parameters into Session("Param"), or sends the
    ''' user back to login when no session data exists. It then copies the parameters into page
    ''' fields, sets the controls up on the first request, and restores or creates the menu flags in
    ''' Session("基menu2"). Last it calls Prs_有無Set, Prs_状況Set and Prs_ボタンCtrl in that order; the
    ''' button step relies on flags the two earlier steps leave behind.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' ＣＯＯＫＩＥを取得する
        If Not (Request.Cookies("klparam") Is Nothing) Then

            ' ＣＯＯＫＩＥを取得する
            Dim klpara As String = ClsCommon2.引数確認(Request.Cookies("klparam").Value)

            ' ボタン押下モード
            Dim gm As String() = klpara.Split(","c)
            ' The cookie needs at least eight comma-separated fields; with fewer, it is neither
            ' consumed nor cleared and the session stays as it was.
            If (gm.Length >= 8) Then

                ' データが存在する時
                If Not (gm(0) = Nothing) Then

                    ' CInt and CDate throw on text that is not numeric or not a date, so one
                    ' malformed field aborts the whole page load.
                    guserid = gm(0)      ' ログインＩＤ
                    gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = CInt(gm(1))	' 都道府県番号
                    gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(gm(2))      ' 保険者番号
                    gﾈﾝｹﾞﾂ = CDate(gm(3))           ' 処理年月
                    gﾈﾝﾄﾞ = CDate(gm(4))            ' 処理年度
                    gdiv = CInt(gm(5))               ' 保険者区分
                    gken = gm(6)
                    ggap = gm(7)
                    ' The gopt3 value is taken only when there are thirteen or more fields;
                    ' otherwise gopt3 keeps whatever value the page field already held.
                    If gm.Length > 12 Then gopt3 = gm(12)

                End If
                ' ＣＯＯＫＩＥを初期化する
                Response.Cookies("klparam").Value = Nothing
                ' An expiry date one day in the past makes the browser drop the cookie, so later
                ' requests fall through to the session copy instead.
                Response.Cookies("klparam").Expires = DateTime.Now.AddDays(-1)
                pm.gklpara = klpara
                pm.guserid = guserid
                pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                pm.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
                pm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                pm.gdiv = gdiv
                ' The menu fields are copied from the page's current fields, not from the cookie.
                pm.gmenu = gmenu
                pm.gmenu1 = gmenu1
                pm.gmenu2 = gmenu2
                pm.gmenu3 = gmenu3
                pm.gken = gken
                pm.ggap = ggap
                pm.gopt3 = gopt3
                ' Each cookie handoff resets the three numeric and three string selection fields
                ' to 0 and empty.
                pm.gikbn1 = 0
                pm.gikbn2 = 0
                pm.gikbn3 = 0
                pm.gskbn1 = String.Empty
                pm.gskbn2 = String.Empty
                pm.gskbn3 = String.Empty
                Session("Param") = pm
            End If
        End If

        'セッションがタイムアウトしたらログインに戻す
        If (Session("Param") Is Nothing) Then
            ' The log line collects the client IP, browser name plus version, session ID and user,
            ' taking Session("USERID") over the cookie's ID when present.
            Dim userip As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim agent As String = Request.Browser.Browser & Request.Browser.Version
            Dim user As String = guserid
            If (Not (Session("USERID") Is Nothing)) Then
                user = CStr(Session("USERID"))
            End If
            Dim sslog As String = "USERIP=" & userip & " BROWSER=" & agent & " SSID=" & Session.SessionID & " USER=" & user
            cm.LogWrite(sslog & " 基MENU2_timeout")
            ' Response.Redirect with a single argument ends the response, so the copying below
            ' runs only when a session parameter block exists.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' On every request the page fields are rebuilt from this session copy, whether or not
            ' a cookie arrived.
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        gklpara = pm.gklpara
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        ' An insurer number of 0 is replaced with the result of GetTopHcd before it is used for
        ' display and queries.
        If pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Then
            pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = GetTopHcd()
        End If
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gken = pm.gken
        ggap = pm.ggap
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



        ' Control setup runs only on the first request, so later postbacks keep the user's edits
        ' and radio choices.
        If IsPostBack = False Then

            NENDO.ReadOnly = True
            TCD.ReadOnly = True
            TNM.ReadOnly = True

            ' Only when ggap is "1" can the insurer code be typed in, shown on a white background.
            If (ggap = "1") Then
                HCD.ReadOnly = False
                HCD.BackColor = Drawing.Color.White
            Else
                HCD.ReadOnly = True
                HCD.BackColor = Drawing.Color.FromArgb(255, 255, 192)
            End If

            HNM.ReadOnly = True

            ' A year date of exactly 2019/01/01 is shifted by five months to 2019/06/01, so
            ' "20190601" is what goes to GetWareki.
            If gﾈﾝﾄﾞ = CDate("2019/01/01") Then
                NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
            Else
                NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            End If
            ' Two-digit padding, e.g. prefecture 1 becomes "01", and that text is placed directly
            ' in the lookup condition.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")

            ' Three-digit padding, e.g. insurer 5 becomes "005".
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            状況1.ReadOnly = True
            状況2.ReadOnly = True
            状況3.ReadOnly = True
            状況4.ReadOnly = True
            矢1.ReadOnly = True
            矢2.ReadOnly = True
            矢3.ReadOnly = True

            処理2.Checked = True

            ﾁｪｯｸ日時.ForeColor = Drawing.Color.Black
            印刷日時.ForeColor = Drawing.Color.Black

            処理1.AutoPostBack = True
            処理2.AutoPostBack = True
            処理3.AutoPostBack = True
            処理4.AutoPostBack = True
            処理5.AutoPostBack = True
            処理6.AutoPostBack = True

        End If

        ' On the first visit in a session, processing mode 1 and cleared flags are stored, with
        ' one selection flag per checkbox.
        If (Session("基menu2") Is Nothing) Then

            Mn.処理F = 1          '初期設定
            Mn.県計F = 0          '初期設定
            Mn.複保F = 0          '初期設定
            Mn.継続F = ""         '初期設定
            Mn.再設F = 0          '初期設定

            ' ReDim Preserve grows the array by one each pass, ending with upper bound 選択数; index
            ' 0 is never used.
            For i As Integer = 1 To 選択数
                ReDim Preserve Mn.選択F(i)
                Mn.選択F(i) = 0          '初期設定
            Next i

            Session("基menu2") = Mn

        Else

            Mn = CType(Session("基menu2"), ClsCommon.MenuF)
            If Mn.再設F = 1 Then                                                 '再設定　要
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
                        ' Checkbox IDs are "SEL_" plus three digits, e.g. i = 7 looks up
                        ' "SEL_007".
                        Dim chk As CheckBox = DirectCast(Page.FindControl("SEL_" & (i).ToString("000")), CheckBox)
                        chk.Checked = True
                    End If
                Next
            End If
            Mn.再設F = 0
            Session("基menu2") = Mn
        End If
        ' The lock value is fetched only for gopt3 "1" or "2"; otherwise gLock keeps its earlier
        ' value, which Prs_ボタンCtrl tests.
        If gopt3 = "1" Or gopt3 = "2" Then

            gLock = SysLock_Get()

        End If
        ' Prs_ボタンCtrlFk later overwrites g有無f 1–99, so this step must come before the button step.
        Prs_有無Set()

        Prs_状況Set()

        Prs_ボタンCtrl()

    End Sub


End Class
