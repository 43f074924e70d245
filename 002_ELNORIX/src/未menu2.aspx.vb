Imports System.Data.Odbc
Imports System.Drawing
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Code-behind for a menu page whose radio buttons 処理1 to 処理6 choose what the three form buttons
''' (様繰入, 様02, 様07) and 一括処理 do: redirect to an input page, print, write a CSV file or open a PDF.
''' Each request rebuilds its state in Page_Load from Session("Param") and Session("未menu2"), then
''' refreshes the 有無 flags, the 状況 display and the button states, in that order.
''' </summary>
Public Class 未menu2
    Inherits System.Web.UI.Page

    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gklpara As String = ""
    Dim gken As String = ""
    Dim ggap As String = ""
    Dim gopt3 As String = ""
    ''' <summary>
    ''' Set only by SysLock_Get, and only when gopt3 is "1" or "2"; otherwise it stays 0. A value of
    ''' 1 hides 様式選択, keeps 一括処理 off for 処理3, and skips the kou update calls in the form button
    ''' handlers.
    ''' </summary>
    Dim gLock As Integer = 0
    Dim gmenu As String
    Dim gmenu1 As String
    Dim gmenu2 As String
    Dim gmenu3 As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
    Dim gupdchk(8) As String

    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct
    Dim mae As New ClsMaem
    Dim man As New ClsMan
    Dim kou As New ClsKousin
    ''' <summary>
    ''' Indexes 1 to 3 mirror the Y繰入金額, Y02 and Y07 columns of 未様式選択表, as loaded by Prs_有無Set. Each
    ''' entry is 0 unless that column holds a value.
    ''' </summary>
    Dim g選択f(99) As Integer
    ''' <summary>
    ''' Indexes 1 to 50 come from the FLG01 to FLG50 columns. Prs_ボタンCtrlFk forces indexes 1 to 99
    ''' to 1 when 複保 is checked, and the click handlers read these values after Page_Load has run.
    ''' </summary>
    Dim g有無f(99) As Integer
    ''' <summary>
    ''' Indexes 1 to 4 are filled by Prs_状況Set from the status flags. In this class only index 3 is
    ''' read, by 一括処理_Click.
    ''' </summary>
    Dim g状況f(10) As Integer
    ''' <summary>
    ''' Per-session menu state kept in Session("未menu2"): the chosen radio index, the 複保 flag, the
    ''' SEL_ checkbox flags and 再設F, which asks Page_Load to restore them once.
    ''' </summary>
    Dim Mn As New ClsCommon.MenuF
    '2020/11/12 --------------------------------------------
    Const StHcd全 As Integer = 1
    Const EdHcd全 As Integer = 887
    ''' <summary>
    ''' The 市 range (1 to 299) is the only HCD range passed to the man and mae calls in this class.
    ''' </summary>
    Const StHcd市 As Integer = 1
    Const EdHcd市 As Integer = 299
    Const StHcd組 As Integer = 300
    Const EdHcd組 As Integer = 887
    '2020/11/12 --------------------------------------------
    Dim Psel As New ClsCommon.PriSel_Struct
    ''' <summary>
    ''' The number of SEL_nnn checkboxes and form buttons. Loops build the IDs SEL_001 to SEL_003
    ''' from it, so it must match the controls on the page.
    ''' </summary>
    Const 選択数 As Integer = 3

''' <summary>
''' Runs before any control event handler, so the handlers below always see the arrays and gLock
''' that this method has just refreshed for the current request.
''' </summary>
Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Request.Cookies("klparam") IsNot Nothing Then
            Dim wparam As String = ClsCommon2.引数確認(Request.Cookies("klparam").Value)
            Dim wVals() As String = wparam.Split(","c)
            ' At least eight comma-separated fields are needed. Field 12 (gopt3) is read only when
            ' there are 13 or more fields.
            If wVals.Length >= 8 Then
                ' In VB a String compared with Nothing is compared with "", so an empty user field
                ' skips the assignments. The cookie is still deleted and pm is still stored with
                ' whatever the fields hold.
                If wVals(0) <> Nothing Then
                    guserid = wVals(0)
                    gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = CInt(wVals(1))
                    gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(wVals(2))
                    gﾈﾝｹﾞﾂ = CDate(wVals(3))
                    gﾈﾝﾄﾞ = CDate(wVals(4))   '2020/06/02 追加
                    gdiv = CInt(wVals(5))
                    gken = wVals(6)
                    ggap = wVals(7)
                    If wVals.Length > 12 Then gopt3 = wVals(12)

                End If
                Response.Cookies("klparam").Value = Nothing
                Response.Cookies("klparam").Expires = DateTime.Now.AddDays(-1)
                pm.gklpara = wparam
                pm.guserid = guserid
                pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                pm.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
                pm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                pm.gdiv = gdiv
                ' gmenu to gmenu3 have not been assigned yet at this point, so they still hold
                ' their default Nothing when copied into pm.
                pm.gmenu = gmenu
                pm.gmenu1 = gmenu1
                pm.gmenu2 = gmenu2
                pm.gmenu3 = gmenu3
                pm.gken = gken
                pm.ggap = ggap
                pm.gopt3 = gopt3
                pm.gikbn1 = 0
                pm.gikbn2 = 0
                pm.gikbn3 = 0
                pm.gskbn1 = String.Empty
                pm.gskbn2 = String.Empty
                pm.gskbn3 = String.Empty
                Session("Param") = pm
            End If
        End If

        '---------- セッション情報を取得
        If Session("Param") Is Nothing Then

            Dim wUserIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim wBrowser As String = Request.Browser.Browser & Request.Browser.Version
            Dim wuser As String = guserid
            If Session("USERID") IsNot Nothing Then
                wuser = CType(Session("USERID"), String)
            End If

            Dim wLogMsg As String = "USERIP=" & wUserIP _
                 & " BROWSER=" & wBrowser _
                 & " SSID=" & Session.SessionID _
                 & " USER=" & wuser

            cm.LogWrite(wLogMsg & " 未MENU2_timeout")

            Response.Redirect("../KLKYO/login.aspx?mode=timeout")

        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        gklpara = pm.gklpara
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        ' A zero insurer number is replaced by the smallest HCD above 0 for the prefecture.
        ' GetTopHcd returns -1 when none is found or the query fails.
        If pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Then
            pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = GetTopHcd()
        End If
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ        '2020/06/02 追加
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
        If Not IsPostBack Then
            '処理年月
            NENDO.ReadOnly = True
            TCD.ReadOnly = True
            TNM.ReadOnly = True
            '保険者
            If ggap = "1" Then
                HCD.ReadOnly = False
                HCD.BackColor = Color.White
            Else
                HCD.ReadOnly = True
                HCD.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)
            End If
            HNM.ReadOnly = True
            ' For this one date the value is moved five months forward before being formatted as
            ' yyyyMMdd for GetWareki. Every other date is converted as it is.
            If gﾈﾝﾄﾞ = CDate("2019/01/01") Then
                NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) + "年度"
            Else
                NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度"
            End If
            '---------- 都道府県番号, 保険者番号取得
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + TCD.Text, "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + HCD.Text, "")
            '状況
            状況1.ReadOnly = True
            状況2.ReadOnly = True
            状況3.ReadOnly = True
            状況4.ReadOnly = True
            矢1.ReadOnly = True
            矢2.ReadOnly = True
            矢3.ReadOnly = True
            処理2.Checked = True
            ﾁｪｯｸ日時.ForeColor = Color.Black
            印刷日時.ForeColor = Color.Black
            処理1.AutoPostBack = True
            処理2.AutoPostBack = True
            処理3.AutoPostBack = True
            処理4.AutoPostBack = True
            処理5.AutoPostBack = True
            処理6.AutoPostBack = True
        End If
        ' On the first visit in a session the menu state starts as 処理F=1 with no selections. 再設F=0
        ' means nothing is pushed back onto the controls.
        If Session("未menu2") Is Nothing Then
            Mn.処理F = 1
            Mn.県計F = 0
            Mn.複保F = 0
            Mn.継続F = ""
            Mn.再設F = 0
            For I As Integer = 1 To 選択数
                ReDim Preserve Mn.選択F(I)
                Mn.選択F(I) = 0
            Next
            Session("未menu2") = Mn
        Else
                Mn = CType(Session("未menu2"), ClsCommon.MenuF)
            ' 再設F is 1 after Prs_処理Ctrl ran with 処理2 or 処理3 checked, or after 複数保険者設定_Click. This
            ' restores the radio, 複保 and checkboxes the user had before leaving for another page.
            If Mn.再設F = 1 Then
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
                        ' A flag of 1 only checks a box. Unchecking is left to Prs_ボタンAllCtrl,
                        ' which clears the SEL_ boxes whenever 処理4 is not checked.
                        CType(Page.FindControl("SEL_" + i.ToString("000")), CheckBox).Checked = True
                    End If
                Next
            End If
            ' Cleared after one restore so later postbacks keep the user's own changes rather than
            ' reapplying the saved choice.
            Mn.再設F = 0
                Session("未menu2") = Mn
            End If
        If gopt3 = "1" Or gopt3 = "2" Then
            gLock = SysLock_Get()
        End If
        ' Order matters: 有無 and 状況 must be refreshed before Prs_ボタンCtrl. In 複保 mode that call then
        ' overwrites g有無f with 1s.
        Prs_有無Set()
        Prs_状況Set()
        Prs_ボタンCtrl()
    End Sub
    ''' <summary>
    ''' Each call first clears all four OnClientClick scripts, so a confirm dialog set under a
    ''' different radio choice does not stay attached to a button.
    ''' </summary>
    Private Sub Prs_ClientCtrl()

        様繰入.OnClientClick = ""
        様02.OnClientClick = ""
        様07.OnClientClick = ""
        一括処理.OnClientClick = ""

        '一括ボタンの確認ダイアログ出力
        If 処理3.Checked Then
            一括処理.OnClientClick = "return confirm('一括チェック処理を行いますか？');"
        End If

        ' With any SEL_ box checked, the prompt for 処理4 names a selective print; otherwise it
        ' names a batch print.
        If 処理4.Checked Then
            If SelStatus() Then
                一括処理.OnClientClick = "return confirm('選択印刷処理を行いますか？');"
            Else
                一括処理.OnClientClick = "return confirm('一括印刷処理を行いますか？');"
            End If
        End If


        'CSV出力ボタンの確認ダイアログ出力
        If 処理5.Checked Then
            様繰入.OnClientClick = "return confirm('「繰入金額算出基礎表」のＣＳＶ出力を行いますか？');"
            様02.OnClientClick = "return confirm('「様式第２」のＣＳＶ出力を行いますか？');"
            様07.OnClientClick = "return confirm('「様式第７」のＣＳＶ出力を行いますか？');"
        End If
    End Sub
    ''' <summary>
    ''' Saves the current screen choices into Session("未menu2") and Session("Param") just before a
    ''' handler acts on them or redirects. 再設F is set only for 処理2 and 処理3, the choices that lead
    ''' away to another page.
    ''' </summary>
    Private Sub Prs_処理Ctrl()
        If 処理2.Checked Or 処理3.Checked Then
            Mn.再設F = 1
        Else
            Mn.再設F = 0
        End If
        ' Radio buttons in one group leave only one checked, so exactly one of these assignments
        ' takes effect.
        If 処理1.Checked Then Mn.処理F = 1
        If 処理2.Checked Then Mn.処理F = 2
        If 処理3.Checked Then Mn.処理F = 3
        If 処理4.Checked Then Mn.処理F = 4
        If 処理5.Checked Then Mn.処理F = 5
        If 処理6.Checked Then Mn.処理F = 6

        If 複保.Checked Then
            Mn.複保F = 1
        Else
            Mn.複保F = 0
        End If
        For i As Integer = 1 To 選択数
            ReDim Preserve Mn.選択F(i)
            Mn.選択F(i) = IIf(CType(Page.FindControl("SEL_" + i.ToString("000")), CheckBox).Checked, 1, 0)
        Next
        Session("未menu2") = Mn
        ' gikbn1 is 1 only for printing (処理4) in multiple-insurer mode. The other gikbn and gskbn
        ' values are reset on every call.
        If 処理4.Checked And 複保.Checked Then
            pm.gikbn1 = 1
        Else
            pm.gikbn1 = 0
        End If
        pm.gmenu = "未menu2.aspx"
        pm.gikbn2 = 0
        pm.gikbn3 = 0
        pm.gskbn1 = ""
        pm.gskbn2 = ""
        pm.gskbn3 = ""
        Session("Param") = pm
    End Sub

    ''' <summary>
    ''' Builds or updates the 有無 data through man, then reads one joined row to fill g有無f and g選択f
    ''' and to mark each selected form whose flag is 0 with a red "無".
    ''' </summary>
    Private Sub Prs_有無Set()

        Dim OdbcReader As OdbcDataReader = Nothing
        Dim wSql As String = ""
        Dim OdbcDBA As New OdbcDbIf

        ' If creating or updating the 有無 data fails, an alert is shown and the method stops before
        ' the arrays are reset. The labels and arrays then keep their earlier values.
        If Not man.未AN作成(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市) Then
            JMsgBox("未就学児有無ファイル", "作成に失敗しました。")
            Exit Sub
        End If

        If Not man.未AN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市) Then
            JMsgBox("未就学児有無ファイル", "更新に失敗しました。")
            Exit Sub
        End If

        wSql = "Select"
        wSql &= " U.*"            '---- for 有無
        wSql &= ",Y.*"            '---- for 様式選択
        wSql &= " From 未就有無表 As U"
        wSql &= " Left Join 未様式選択表 As Y"
        wSql &= " On U.NENDO = Y.NENDO And U.TCD = Y.TCD And  U.HCD = Y.HCD"

        '2020/11/12 --------------------------------------------
        'ALL	：	1～887
        '市町：１～299
        '組合：300～887
        wSql &= " Where U.NENDO ='" & gﾈﾝﾄﾞ & "'"
        ' The year is concatenated as the string form of the Date, while TCD and HCD go in as bare
        ' numbers.
        wSql &= "   And U.TCD =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        wSql &= "   And U.HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        wSql &= ";"

        '有無制御F, 様式選択制御F 初期化
        For i As Integer = 0 To 99
            g有無f(i) = 0
            g選択f(i) = 0
        Next

        Try
            OdbcDBA.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
            OdbcReader = OdbcDBA.ExecuteSql2(wSql, -1)
            If OdbcReader.HasRows Then
                OdbcReader.Read()
                '有無セット
                g有無f(1) = OdbcReader("FLG01")
                g有無f(2) = OdbcReader("FLG02")
                g有無f(3) = OdbcReader("FLG03")
                g有無f(4) = OdbcReader("FLG04")
                g有無f(5) = OdbcReader("FLG05")
                g有無f(6) = OdbcReader("FLG06")
                g有無f(7) = OdbcReader("FLG07")
                g有無f(8) = OdbcReader("FLG08")
                g有無f(9) = OdbcReader("FLG09")
                g有無f(10) = OdbcReader("FLG10")
                g有無f(11) = OdbcReader("FLG11")
                g有無f(12) = OdbcReader("FLG12")
                g有無f(13) = OdbcReader("FLG13")
                g有無f(14) = OdbcReader("FLG14")
                g有無f(15) = OdbcReader("FLG15")
                g有無f(16) = OdbcReader("FLG16")
                g有無f(17) = OdbcReader("FLG17")
                g有無f(18) = OdbcReader("FLG18")
                g有無f(19) = OdbcReader("FLG19")
                g有無f(20) = OdbcReader("FLG20")
                g有無f(21) = OdbcReader("FLG21")
                g有無f(22) = OdbcReader("FLG22")
                g有無f(23) = OdbcReader("FLG23")
                g有無f(24) = OdbcReader("FLG24")
                g有無f(25) = OdbcReader("FLG25")
                g有無f(26) = OdbcReader("FLG26")
                g有無f(27) = OdbcReader("FLG27")
                g有無f(28) = OdbcReader("FLG28")
                g有無f(29) = OdbcReader("FLG29")
                g有無f(30) = OdbcReader("FLG30")
                g有無f(31) = OdbcReader("FLG31")
                g有無f(32) = OdbcReader("FLG32")
                g有無f(33) = OdbcReader("FLG33")
                g有無f(34) = OdbcReader("FLG34")
                g有無f(35) = OdbcReader("FLG35")
                g有無f(36) = OdbcReader("FLG36")
                g有無f(37) = OdbcReader("FLG37")
                g有無f(38) = OdbcReader("FLG38")
                g有無f(39) = OdbcReader("FLG39")
                g有無f(40) = OdbcReader("FLG40")
                g有無f(41) = OdbcReader("FLG41")
                g有無f(42) = OdbcReader("FLG42")
                g有無f(43) = OdbcReader("FLG43")
                g有無f(44) = OdbcReader("FLG44")
                g有無f(45) = OdbcReader("FLG45")
                g有無f(46) = OdbcReader("FLG46")
                g有無f(47) = OdbcReader("FLG47")
                g有無f(48) = OdbcReader("FLG48")
                g有無f(49) = OdbcReader("FLG49")
                g有無f(50) = OdbcReader("FLG50")

                '様式選択セット
                If Not IsDBNull(OdbcReader("Y繰入金額")) Then
                    g選択f(1) = OdbcReader("Y繰入金額")
                End If
                If Not IsDBNull(OdbcReader("Y02")) Then
                    g選択f(2) = OdbcReader("Y02")
                End If
                If Not IsDBNull(OdbcReader("Y07")) Then
                    g選択f(3) = OdbcReader("Y07")
                End If
                ' "無" appears only when the form is selected and its flag is 0. For example, Y02=1
                ' with FLG02=0 shows a red 有無Y02, while Y02=0 shows nothing whatever FLG02 holds.
                If g選択f(1) = 1 And g有無f(1) = 0 Then
                    有無繰入.Text = "無"
                    有無繰入.ForeColor = Color.Red
                Else
                    有無繰入.Text = ""
                End If
                If g選択f(2) = 1 And g有無f(2) = 0 Then
                    有無Y02.Text = "無"
                    有無Y02.ForeColor = Color.Red
                Else
                    有無Y02.Text = ""
                End If
                If g選択f(3) = 1 And g有無f(3) = 0 Then
                    有無Y07.Text = "無"
                    有無Y07.ForeColor = Color.Red
                Else
                    有無Y07.Text = ""
                End If

            Else
                有無繰入.Text = ""
                有無Y02.Text = ""
                有無Y07.Text = ""
            End If
            OdbcDBA.Disconnect()
        Catch ex As Exception
            JMsgBox("有無Set", ex.Message)
        Finally
            If OdbcReader IsNot Nothing Then
                OdbcReader.Dispose()
            End If
            OdbcDBA.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Reads the row of 調状況Ｆ with DIV 'M' for the current year, prefecture and insurer, and colours
    ''' the four status boxes and three arrows. The progress stage is recorded in g状況f(1) to
    ''' g状況f(4).
    ''' </summary>
    Private Sub Prs_状況Set()
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim wSql As String = ""
        Dim OdbcDBA As New OdbcDbIf
        Dim OdbcConnect As Boolean = False

        wSql = "Select"
        wSql &= " *"
        wSql &= " From 調状況Ｆ"
        wSql &= " Where NENDO ='" & gﾈﾝﾄﾞ & "'"             '2020/06/02 追加
        wSql &= "   And TCD =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        wSql &= "   And HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        wSql &= "   And DIV ='M'"
        wSql &= ";"

        '状況制御F 初期化
        For i As Integer = 0 To 10
            g状況f(i) = 0
        Next

        Try
            OdbcDBA.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
            OdbcConnect = True
            OdbcReader = OdbcDBA.ExecuteSql2(wSql, -1)
            If OdbcReader.HasRows Then
                OdbcReader.Read()
                'チェック日付・印刷時間
                If IsDate(OdbcReader("ﾁｪｯｸ日付")) Then
                    ﾁｪｯｸ日時.Text = cm.GetWareki(Format(OdbcReader("ﾁｪｯｸ日付"), "yyyyMMdd").ToString) + "年" + Format(OdbcReader("ﾁｪｯｸ日付"), "M月d日 ") + OdbcReader("ﾁｪｯｸ時間").ToString
                Else
                    ﾁｪｯｸ日時.Text = ""
                End If
                '印刷日付・印刷時間
                If IsDate(OdbcReader("印刷日付")) Then
                    印刷日時.Text = cm.GetWareki(Format(OdbcReader("印刷日付"), "yyyyMMdd").ToString) + "年" + Format(OdbcReader("印刷日付"), "M月d日 ") + OdbcReader("印刷時間").ToString
                Else
                    印刷日時.Text = ""
                End If
                ' The flags are tested in priority order: 完了Ｆ gives 1,1,1,1; ﾁｪｯｸＦ gives 1,1,1,0;
                ' 画面Ｆ gives 0,1,0,0; and a 選択Ｆ of 0 or 1 gives 1,0,0,0. Any other 選択Ｆ value leaves
                ' the colours unchanged and all of g状況f at 0.
                If OdbcReader("完了Ｆ") = 1 Then
                    状況1.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    状況2.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    状況3.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    状況4.BackColor = System.Drawing.ColorTranslator.FromHtml("#87CEEB") '薄水色

                    状況1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#800000") '濃茶色
                    状況2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#800000") '濃茶色
                    状況3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#800000") '濃茶色
                    状況4.ForeColor = System.Drawing.ColorTranslator.FromHtml("#0000FF") '青色

                    矢1.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    矢2.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    矢3.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ

                    矢1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#800000") '濃茶色
                    矢2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#800000") '濃茶色
                    矢3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#800000") '濃茶色

                    矢1.Text = "▼"
                    矢2.Text = "▼"
                    矢3.Text = "▼"

                    g状況f(1) = 1
                    g状況f(2) = 1
                    g状況f(3) = 1
                    g状況f(4) = 1

                ElseIf OdbcReader("ﾁｪｯｸＦ") = 1 Then
                    状況1.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    状況2.BackColor = System.Drawing.ColorTranslator.FromHtml("#87CEEB") '薄水色
                    状況3.BackColor = System.Drawing.ColorTranslator.FromHtml("#87CEEB") '薄水色
                    状況4.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ

                    状況1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                    状況2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#0000FF") '青色
                    状況3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#0000FF") '青色
                    状況4.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑

                    矢1.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    矢2.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    矢3.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ

                    矢1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#800000") '濃茶色
                    矢2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#800000") '濃茶色
                    矢3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                    矢1.Text = "▼"
                    矢2.Text = "OR"
                    矢3.Text = "▽"

                    g状況f(1) = 1
                    g状況f(2) = 1
                    g状況f(3) = 1
                    g状況f(4) = 0

                ElseIf OdbcReader("画面Ｆ") = 1 Then
                    状況1.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    状況2.BackColor = System.Drawing.ColorTranslator.FromHtml("#87CEEB") '薄水色
                    状況3.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    状況4.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ

                    状況1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                    状況2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#0000FF") '青色
                    状況3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                    状況4.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑

                    矢1.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    矢2.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    矢3.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ

                    矢1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#800000") '濃茶色
                    矢2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                    矢3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑

                    矢1.Text = "▼"
                    矢2.Text = "▽"
                    矢3.Text = "▽"

                    g状況f(1) = 0
                    g状況f(2) = 1
                    g状況f(3) = 0
                    g状況f(4) = 0
                ElseIf OdbcReader("選択Ｆ") = 1 Or OdbcReader("選択Ｆ") = 0 Then
                    状況1.BackColor = System.Drawing.ColorTranslator.FromHtml("#87CEEB") '薄水色
                    状況2.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    状況3.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    状況4.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ

                    状況1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#0000FF") '青色
                    状況2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                    状況3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                    状況4.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑

                    矢1.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    矢2.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                    矢3.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ

                    矢1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                    矢2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                    矢3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑

                    矢1.Text = "▽"
                    矢2.Text = "▽"
                    矢3.Text = "▽"

                    g状況f(1) = 1
                    g状況f(2) = 0
                    g状況f(3) = 0
                    g状況f(4) = 0
                End If
            Else
                '複数保険者対応
                If Not man.未S作(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市) Then
                    JMsgBox("状況ファイル", "作成に失敗しました。")
                    Exit Sub
                End If
                状況1.BackColor = System.Drawing.ColorTranslator.FromHtml("#87CEEB") '薄水色
                状況2.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                状況3.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                状況4.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ

                状況1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#0000FF") '青色
                状況2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                状況3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                状況4.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑

                矢1.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                矢2.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ
                矢3.BackColor = System.Drawing.ColorTranslator.FromHtml("#FFEDA9") '薄オレンジ

                矢1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                矢2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑
                矢3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#008000") '緑

                矢1.Text = "▽"
                矢2.Text = "▽"
                矢3.Text = "▽"

                g状況f(1) = 1
                g状況f(2) = 0
                g状況f(3) = 0
                g状況f(4) = 0
            End If

            OdbcDBA.Disconnect()
            ' The flag is cleared after the normal disconnect so the Finally block disconnects and
            ' disposes again only when an exception came first.
            OdbcConnect = False
            OdbcReader.Dispose()
        Catch ex As Exception
            JMsgBox("状況Set", ex.Message)
        Finally
            If OdbcConnect Then
                OdbcDBA.Disconnect()
                If OdbcReader IsNot Nothing Then
                    OdbcReader.Dispose()
                End If
            End If
            OdbcDBA.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Resets every action control to disabled, then turns on only those the checked radio allows.
    ''' Multiple-insurer mode is handed to Prs_ボタンCtrlFk.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()

        ' With Enable False this also unchecks the SEL_ boxes unless 処理4 is checked, which is how
        ' stale print selections are cleared.
        Prs_ボタンAllCtrl(False)
        '様式選択 Off
        様式選択.Enabled = False
        様式選択.ForeColor = Color.Gray
        '一括処理 Off
        一括処理.Enabled = False
        一括処理.ForeColor = Color.Gray

        'クライアント一括・CSV出力ボタン制御処理
        Prs_ClientCtrl()

        ' HCD is empty after a pass through Prs_ボタンCtrlFk, so leaving multiple-insurer mode puts
        ' the session's insurer number and name back.
        If HCD.Text = "" Then
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + HCD.Text, "")
        End If
        If 複保.Checked Then
            '複数保険者選択時も処理
            Prs_ボタンCtrlFk()
        Else
            HCD.Enabled = True                      '保険者番号有効化
            HCD.BackColor = Color.White             '背景色をwhiteに
            複数保険者設定.Enabled = False          '複数保険者設定 Off
            複数保険者設定.ForeColor = Color.Gray   '複数保険者設定 ForeColor == Gray

            If HCD.Text = "" Then
                HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
                HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + HCD.Text, "")
            End If

            If 処理1.Checked Then
                '様式選択 On
                様式選択.Enabled = True
                様式選択.ForeColor = Color.Purple
            End If
            ' Prs_様式ボタンAllCtrl enables only the buttons whose form is selected in 未様式選択表, so with
            ' 処理2 a form that was never selected stays grey.
            If 処理2.Checked Then
                Prs_様式ボタンAllCtrl(True)
            End If

            '一括処理 On
            If 処理3.Checked And gLock = 0 Then
                一括処理.Enabled = True
                一括処理.ForeColor = Color.Navy
            End If
            If 処理4.Checked Then
                '一括処理 On
                一括処理.Enabled = True
                一括処理.ForeColor = Color.Navy
                Prs_様式ボタンAllCtrl(True)
            End If
            If 処理5.Checked Then
                Prs_様式ボタンAllCtrl(True)
            End If
            ' Prs_ボタンAllCtrl(True) enables every form button regardless of selection, because 処理6
            ' only opens PDFs. The SEL_ boxes stay disabled because 処理6 is checked.
            If 処理6.Checked Then
                Prs_ボタンAllCtrl(True)
                一括処理.Enabled = False
                一括処理.ForeColor = Color.Gray
            End If
            If gLock = 1 Then
                様式選択.Visible = False
            Else
                様式選択.Visible = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Multiple-insurer mode clears HCD and the dates and sets every 有無 flag to 1. The click
    ''' handlers therefore skip the MIS前 step and never exit on a 0 flag in this mode.
    ''' </summary>
    Private Sub Prs_ボタンCtrlFk()

        複数保険者設定.Enabled = True                   '複数保険者設定 On
        複数保険者設定.ForeColor = Color.Green          '複数保険者設定 ForeColor == Green

        HCD.Enabled = False                             '保険者番号無効化
        HCD.BackColor = Color.FromArgb(&HFF, &HFF, &HC0)             '背景色をイエローに
        HCD.Text = ""                                   '保険者番号初期化
        HNM.Text = "複数保険者処理"
        ﾁｪｯｸ日時.Text = ""
        印刷日時.Text = ""
        For i As Integer = 1 To 99
            '有無制御.F初期化
            g有無f(i) = 1
        Next

        '一括処理 On
        If 処理3.Checked And gLock = 0 Then
            一括処理.Enabled = True
            一括処理.ForeColor = Color.Navy
        End If
        ' Unlike single-insurer mode, all three form buttons and checkboxes are enabled here
        ' without consulting 未様式選択表.
        If 処理4.Checked Then
            '様繰入
            様繰入.Enabled = True
            様繰入.ForeColor = Color.Black
            SEL_001.Enabled = True
            '様式02
            様02.Enabled = True
            様02.ForeColor = Color.Black
            SEL_002.Enabled = True
            '様式07
            様07.Enabled = True
            様07.ForeColor = Color.Black
            SEL_003.Enabled = True

            '一括処理 On
            一括処理.Enabled = True
            一括処理.ForeColor = Color.Navy
        End If
        If 処理5.Checked Then
            '様繰入
            様繰入.Enabled = True
            様繰入.ForeColor = Color.Black
            '様式02
            様02.Enabled = True
            様02.ForeColor = Color.Black
            '様式07
            様07.Enabled = True
            様07.ForeColor = Color.Black

            '一括処理 Off
            一括処理.Enabled = False
            一括処理.ForeColor = Color.Gray
        End If
        If 処理6.Checked Then
            Prs_ボタンAllCtrl(True)
            '一括処理 Off
            一括処理.Enabled = False
            一括処理.ForeColor = Color.Gray
        End If

        If gLock = 1 Then
            様式選択.Visible = False
        Else
            様式選択.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Walks every control on the page and sets those whose ID contains "様0" or "様繰", which matches
    ''' 様02, 様07 and 様繰入. SEL_ checkboxes follow Enable, except that 処理6 always disables them and
    ''' any choice other than 処理4 unchecks them.
    ''' </summary>
    Private Sub Prs_ボタンAllCtrl(ByVal Enable As Boolean)

        Dim all_ctls As List(Of Control) = GetAllControlls(Me.Page)
        For Each item In all_ctls
            If item IsNot Nothing Then
                If TypeOf (item) Is Button Then
                    If CType(item, Button).ID.Contains("様0") Or CType(item, Button).ID.Contains("様繰") Then
                        CType(item, Button).Enabled = Enable
                        CType(item, Button).ForeColor = IIf(Enable, Color.Black, Color.Gray)
                    End If
                End If
                If (TypeOf (item) Is CheckBox) Then
                    If CType(item, CheckBox).ID.Contains("SEL_") Then
                        If 処理6.Checked Then
                            CType(item, CheckBox).Enabled = False
                        Else
                            CType(item, CheckBox).Enabled = Enable
                        End If
                        If Not 処理4.Checked Then
                            CType(item, CheckBox).Checked = False
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enables a form button only when its column in 未様式選択表 is 1, and under 処理4 also enables the
    ''' matching SEL_00n box. The Boolean result is True only when the query completed; callers
    ''' ignore it.
    ''' </summary>
    Private Function Prs_様式ボタンAllCtrl(Enable As Boolean) As Boolean
        Prs_様式ボタンAllCtrl = False
        Dim wSql As New System.Text.StringBuilder
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim OdbcDBA As New OdbcDbIf

        wSql.Append("SELECT y繰入金額, y02, y07 FROM 未様式選択表 ")
        wSql.Append(String.Format("WHERE nendo='{0}' AND tcd={1} AND hcd={2};", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        Try
            OdbcDBA.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
            OdbcReader = OdbcDBA.ExecuteSql2(wSql.ToString(), -1)
            If OdbcReader.HasRows Then
                ' Every returned row is read, so a 1 in any row is enough to enable that button.
                While (OdbcReader.Read)
                    'Y繰入金額
                    If Integer.Parse(OdbcReader("y繰入金額")) = 1 Then
                        CType(Page.FindControl("様繰入"), Button).Enabled = Enable
                        CType(Page.FindControl("様繰入"), Button).ForeColor = IIf(Enable, Color.Black, Color.Gray)
                        If 処理4.Checked Then
                            SEL_001.Enabled = True
                        End If
                    End If
                    'Y02
                    If Integer.Parse(OdbcReader("y02")) = 1 Then
                        CType(Page.FindControl("様02"), Button).Enabled = Enable
                        CType(Page.FindControl("様02"), Button).ForeColor = IIf(Enable, Color.Black, Color.Gray)
                        If 処理4.Checked Then
                            SEL_002.Enabled = True
                        End If
                    End If
                    'Y07
                    If Integer.Parse(OdbcReader("y07")) = 1 Then
                        CType(Page.FindControl("様07"), Button).Enabled = Enable
                        CType(Page.FindControl("様07"), Button).ForeColor = IIf(Enable, Color.Black, Color.Gray)
                        If 処理4.Checked Then
                            SEL_003.Enabled = True
                        End If
                    End If
                End While
            End If
            OdbcDBA.Disconnect()
            OdbcReader.Dispose()
            Prs_様式ボタンAllCtrl = True
        Catch ex As Exception
            If OdbcReader IsNot Nothing Then OdbcReader.Dispose()
            OdbcDBA.Disconnect()
            LogWrite("未menu2", System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
        Finally
            OdbcDBA.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The radios and 複保 post back on change (AutoPostBack is set in Page_Load). This recomputes
    ''' the buttons using the new checked state.
    ''' </summary>
    Private Sub 処理_CheckedChanged(sender As Object, e As EventArgs) Handles 処理1.CheckedChanged, 処理2.CheckedChanged, 処理3.CheckedChanged, 処理4.CheckedChanged, 処理5.CheckedChanged, 処理6.CheckedChanged, 複保.CheckedChanged
        Prs_ボタンCtrl()
    End Sub

    ''' <summary>
    ''' Page_Load has already refreshed the screen with the insurer number held in the session, so
    ''' this re-runs the three refreshes with the newly typed one after saving it.
    ''' </summary>
    Protected Sub HCD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HCD.TextChanged

        ' Non-numeric input is replaced by the current number. For example, "5" is stored as 5 and
        ' shown as "005", while "abc" falls back to the current value.
        If IsNumeric(HCD.Text) = False Then
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        End If
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(HCD.Text)
        pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(HCD.Text)
        Session("Param") = pm

        HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
        HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + HCD.Text, "")

        Prs_有無Set()
        Prs_状況Set()
        Prs_ボタンCtrl()

    End Sub

    ''' <summary>
    ''' Each form button handler follows the same pattern. It saves the screen choices first, then
    ''' acts on the checked radio: 処理2 opens the input page, 処理4 prints, 処理5 prepares a CSV and 処理6
    ''' shows a PDF.
    ''' </summary>
    Protected Sub 様繰入_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 様繰入.Click
        Prs_処理Ctrl()
        '未就学児（繰入金額）ボタン 処理
        If 処理2.Checked Then
            '未有無制御F チェック（未有無)
            If g有無f(1) = 0 And gLock = 1 Then
                Exit Sub
            End If
            '           MIS前FﾃｰﾌﾞﾙからMIS前Ｆ作成
            If g選択f(1) = 1 And g有無f(1) = 0 Then
                mae.Open()
                mae.MIS前("繰入金額", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = Me.gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.未繰入金額更(0)
                kou.Close()
            End If
            Response.Redirect("未繰入金額画.aspx")
        End If
        If 処理4.Checked Then
            ' Marks only entry 1 as selected before the print window opens, then records the print
            ' and refreshes the status colours.
            PriSelSet(1)
            Window_Open("MPRINT.aspx?P=M", "未繰入金額印刷")

            man.未S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
            cm.CyouLog_Put(Me.guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), Me.HNM.Text, "未就学児", "印刷処理（未繰入金額）", "")

            Prs_状況Set()
        End If
        If 処理5.Checked Then
            ' Only fills the hidden fields and sets 処理 to "出力処理". The file itself is written in
            ' Button3_Click.
            CSVFILE_NAME_SET(Mn.複保F, "M繰", "未繰入金額", "未繰入.csv")
        End If
        If 処理6.Checked Then
            ' The PDF name carries the year of gﾈﾝﾄﾞ. For example, a year of 2021 opens
            ' PDF/M010000_2021.pdf.
            Window_Open("PDF/M010000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    Protected Sub 様02_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 様02.Click
        Prs_処理Ctrl()
        '未就学児（様式２）ボタン 処理
        If 処理2.Checked Then
            '未有無制御F チェック（未有無)
            If g有無f(2) = 0 And gLock = 1 Then
                Exit Sub
            End If
            'MIS前FﾃｰﾌﾞﾙからMIS前F作成
            If g選択f(2) = 1 And g有無f(2) = 0 Then
                mae.Open()
                mae.MIS前("様式2M", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = Me.gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.未02更(0)
                kou.Close()
            End If
            Response.Redirect("未02画.aspx")
        End If
        If 処理4.Checked Then
            PriSelSet(2)
            Window_Open("MPRINT.aspx?P=M", "様式第２印刷")

            man.未S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
            cm.CyouLog_Put(Me.guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), Me.HNM.Text, "未就学児", "印刷処理（様式第２）", "")

            Prs_状況Set()
        End If
        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "M02", "様式第２", "未様2.csv")
        End If
        If 処理6.Checked Then
            Window_Open("PDF/M020000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    Protected Sub 様07_Click(sender As Object, e As EventArgs) Handles 様07.Click
        Prs_処理Ctrl()
        '未就学児（様式７）ボタン 処理
        If 処理2.Checked Then
            '未有無制御F チェック（未有無)
            If g有無f(3) = 0 And gLock = 1 Then
                Exit Sub
            End If
            'MIS前FﾃｰﾌﾞﾙからMIS前F作成
            If g選択f(3) = 1 And g有無f(3) = 0 Then
                mae.Open()
                mae.MIS前("様式7M", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = Me.gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Me.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.未07更(0)
                kou.Close()
            End If
            Response.Redirect("未07画.aspx")
        End If
        If 処理4.Checked Then
            PriSelSet(3)
            Window_Open("MPRINT.aspx?P=M", "様式第７印刷")

            ' This form calls man.未SFPD1 after printing, where the other two forms call man.未S印.
            man.未SFPD1(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
            cm.CyouLog_Put(Me.guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), Me.HNM.Text, "未就学児", "印刷処理（様式第７）", "")

            Prs_状況Set()
        End If
        If 処理5.Checked Then
            CSVFILE_NAME_SET(Mn.複保F, "M07", "様式第７", "未様7.csv")
        End If
        If 処理6.Checked Then
            Window_Open("PDF/M070000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub
    Protected Sub ヘルプ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ヘルプ.Click
        Window_Open("PDF/HELP_CHM1_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "ヘルプ")

    End Sub
    ''' <summary>
    ''' Saves this page's name in pm.gmenu and clears gmenu1 to gmenu3 before redirecting without
    ''' ending the response. Session("未menu2") is not updated here.
    ''' </summary>
    Protected Sub 様式選択_Click(sender As Object, e As EventArgs) Handles 様式選択.Click
        '  パラメータセット
        pm.gmenu = "未menu2.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm

        Response.Redirect("未様選画.aspx", False)
    End Sub

    ''' <summary>
    ''' Saves the screen choices and resets gikbn1 to 0, replacing the value Prs_処理Ctrl may have
    ''' set.
    ''' </summary>
    Private Sub データ入出力_Click(sender As Object, e As EventArgs) Handles データ入出力.Click
        Prs_処理Ctrl()
        ' セッションパラメータ設定
        pm.gmenu = "未menu2.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        pm.gikbn1 = 0
        Session("Param") = pm
        Response.Redirect("未FMENU1.aspx")
    End Sub

    Protected Sub 選択一覧画面_Click(sender As Object, e As EventArgs) Handles 様式選択一覧.Click
        Window_Open("未様印刷.aspx", "未就学児 保険者処理様式選択")
    End Sub

    Private Sub 進行状況一覧_Click(sender As Object, e As EventArgs) Handles 進行状況一覧.Click
        Window_Open("進行状況保未.aspx", "未就学児 保険者処理進行状況")
    End Sub

    ''' <summary>
    ''' Forces 再設F to 1 after Prs_処理Ctrl, so whichever radio was checked is restored when the user
    ''' comes back from the selection page.
    ''' </summary>
    Protected Sub 複数保険者設定_Click(sender As Object, e As EventArgs) Handles 複数保険者設定.Click
        Prs_処理Ctrl()
        ' セッションパラメータ設定
        pm.gmenu = "未menu2.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Mn.再設F = 1
        Session("未menu2") = Mn
        Response.Redirect("複数選択.aspx")
    End Sub

    ''' <summary>
    ''' 処理3 launches the check page, and 処理4 prints all forms or only the checked ones.
    ''' </summary>
    Private Sub 一括処理_Click(sender As Object, e As EventArgs) Handles 一括処理.Click
        Dim ﾌｧｲﾙ複保 As Integer = 0

        If 複保.Checked Then   '複数選択
            ﾌｧｲﾙ複保 = 1
        End If
        ' For a single insurer whose 状況 stage 3 is not yet reached, every branch of the Select
        ' shows an alert and exits. The check therefore proceeds only when g状況f(3) is 1 or 複保 is
        ' checked.
        If 処理3.Checked AndAlso (g状況f(3) = 0 And ﾌｧｲﾙ複保 = 0) Then
            Select Case cm.Refer("未様式選択表", "最終様式", "NENDO='" & gﾈﾝﾄﾞ & "' AND TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
                Case "Y07"
                    JMsgBox("入力処理が終了していません！", "「様式第７」の入力処理を行って下さい。")
                    Exit Sub
                Case "Y02"
                    JMsgBox("入力処理が終了していません！", "「様式第２」の入力処理を行って下さい。")
                    Exit Sub
                Case Else
                    JMsgBox("入力処理が終了していません！", "最終選択様式の入力処理を行って下さい。")
                    Exit Sub
            End Select
        End If
        Prs_処理Ctrl()

        If 処理3.Checked Then
            Dim url As String = ""
            ' The multiple-insurer flag is appended after a comma, giving MCHECK.aspx?P=M2,0 for
            ' one insurer and MCHECK.aspx?P=M2,1 for several.
            url &= "MCHECK.aspx?P=M2"
            url &= "," + ﾌｧｲﾙ複保.ToString
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "未就学児", "チェック処理（一括）", "")
            Response.Redirect(url)
        End If
        If 処理4.Checked Then
            If SelStatus() Then
                PriSelSet(999)
            Else
                PriSelSet(0)
            End If
            Window_Open("MPRINT.aspx?P=M", "一括印刷")

            ' In 複保 mode g有無f(3) was set to 1 during Page_Load, so that mode always takes the
            ' 未SFPD1 path.
            If g有無f(3) = 0 Then
                man.未S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
            Else
                man.未SFPD1(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
            End If
            cm.CyouLog_Put(guserid, CStr(gﾈﾝﾄﾞ), CStr(gﾈﾝﾄﾞ), HNM.Text, "未就学児", "印刷処理（一括）", "")
            Prs_状況Set()
        End If
    End Sub

    ''' <summary>
    ''' Puts the parameter string back into the klparam cookie for one day before redirecting, so
    ''' the next page can read it as this page did in Page_Load.
    ''' </summary>
    Private Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Response.Cookies("klparam").Value = gklpara
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        Response.Redirect("未menu3.aspx", False)
    End Sub

    ''' <summary>
    ''' Builds one log line from the client IP, browser, session ID and user, plus the class, method
    ''' and exception details.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ex As Exception)

        Dim wUserIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim wBrowser As String = Request.Browser.Browser & Request.Browser.Version
        Dim wSSID As String = String.Empty
        Dim wUser As String = guserid
        Dim wfmt As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        ' The session USERID replaces guserid only when guserid is exactly the empty string; a
        ' Nothing guserid is left as it is.
        If String.Empty.Equals(wUser) AndAlso Session("USERID") IsNot Nothing Then
            wUser = CType(Session("USERID"), String)
        End If
        If Session IsNot Nothing Then
            wSSID = Session.SessionID
        End If

        cm.LogWrite(String.Format(wfmt, wUserIP, wBrowser, wSSID, wUser, ClassName, FunctionName, ex.Source, ex.Message))

    End Sub

    ''' <summary>
    ''' Depth-first, pre-order traversal: each control is added before its descendants, and the
    ''' whole tree under TopControl is returned.
    ''' </summary>
    Public Function GetAllControlls(TopControl As Control) As List(Of Control)
        Dim allControls = New List(Of Control)
        For Each ctl As Control In TopControl.Controls
            allControls.Add(ctl)
            allControls.AddRange(GetAllControlls(ctl))
        Next
        Return allControls
    End Function

    ''' <summary>
    ''' Returns the smallest HCD above 0 for the current prefecture. It returns -1 when no row
    ''' exists or the query fails, and both cases are alerted.
    ''' </summary>
    Private Function GetTopHcd() As Integer
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim wSql As String = ""
        Dim OdbcDBA As New OdbcDbIf
        Dim OdbcConnect As Boolean = False
        Dim strFnc As String = String.Empty
        Dim strMsg As String = String.Empty
        GetTopHcd = -1

        wSql = String.Format("Select HCD, HNM From 保険者マスタ Where TCD = {0} And HCD > 0 Order by HCD Offset 0 Limit 1;", gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        Try
            OdbcDBA.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
            OdbcConnect = True
            OdbcReader = OdbcDBA.ExecuteSql2(wSql, -1)
            If OdbcReader.HasRows Then
                OdbcReader.Read()
                GetTopHcd = OdbcReader("HCD")
            Else
                strFnc = String.Format("{0}_{1}", "未menu2", System.Reflection.MethodBase.GetCurrentMethod.Name)
                strMsg = String.Format("指定した条件で保険者マスタからレコードを取得できませんでした。 [都道府県番号:{0}]", gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
                cm.LogWrite(String.Format("{0}  {1}", strFnc, strMsg))
                JMsgBox(strFnc, strMsg)
            End If
        Catch ex As Exception
            LogWrite("未menu2", System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            strFnc = String.Format("{0}_{1}", "未menu2", System.Reflection.MethodBase.GetCurrentMethod.Name)
            JMsgBox(strFnc, ex.Message)
        Finally
            If OdbcConnect Then
                OdbcDBA.Disconnect()
            End If
            OdbcDBA.Dispose()
            If OdbcReader IsNot Nothing Then
                OdbcReader.Dispose()
            End If
        End Try
        Return GetTopHcd
    End Function

    ' ////////////////////////////////////////////
    '
    '   画面遷移時
    '
    ' ///////////////////////////////////////////
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        ' The page and the title are placed inside single-quoted JavaScript strings, and the popup
        ' opens at 900 by 750 pixels.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "", "window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub
    ' ////////////////////////////////////////////
    '
    '   メッセージ
    '
    ' ///////////////////////////////////////////
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and quotes are removed so the text cannot end the single-quoted alert
        ' string. pMsg1 is also the registration key, so only the first alert with a given title
        ' in a request is kept.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub

    ''' <summary>
    ''' Loads the hidden fields the client side needs to request CSV output. The 処理 value "出力処理" is
    ''' what makes the next Button3_Click write the file; the caller ignores the Boolean result.
    ''' </summary>
    Private Function CSVFILE_NAME_SET(複数様式 As String, SET表識別 As String, 様式名 As String, ファイル名 As String) As Boolean

        Dim OdbcDBA As New OdbcDbIf
        Dim retBool As Boolean = False
        Dim wFILE_NAME As String = ""
        Dim w様式名 As String = ""

        CSVFILE_NAME_SET = False
        '引数設定
        userid.Value = Me.guserid
        menu.Value = Me.gmenu
        年度_SV.Value = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd") '2020/10/29 追加
        TCD_SV.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        HCD_SV.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        HNM_SV.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " + CStr(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) + " AND HCD = " + CStr(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ), "")
        Try
            retBool = True
            w様式名 = 様式名
            wFILE_NAME = ファイル名
            様式.Value = SET表識別
            CSV.Value = wFILE_NAME
            様式名称.Value = w様式名
            処理.Value = "出力処理"
        Catch ex As Exception
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            CSVFILE_NAME_SET = False
        Finally

        End Try


    End Function

    ''' <summary>
    ''' Works as a two-step postback. A 処理 value of "出力処理" writes the CSV and sets 処理 to "ダウンロード". A
    ''' later postback with "ダウンロード" sends the file, and any other value is cleared.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If Me.処理.Value = "ダウンロード" Then

            Me.処理.Value = ""

            Dim wDlName As String = DWNAME.Value
            Dim wURL As String = DWPATH.Value
            Try
                DWNAME.Value = ""
                DWPATH.Value = ""
                ' Only a path that resolves inside the WorkPath folder is streamed. Otherwise the
                ' Try block is left and the normal page is rendered.
                If Not IsWorkPathFile(wURL) Then
                    Exit Try
                End If

                Dim outResponse As HttpResponse = HttpContext.Current.Response

                With outResponse
                    .Clear()
                    .Buffer = True
                    .ContentType = "application/octet-stream"
                    .ContentEncoding = System.Text.Encoding.GetEncoding("shift_jis")
                    .AddHeader("content-disposition", "attachment; filename=" + HttpUtility.UrlEncode(wDlName))
                    .TransmitFile(wURL)
                    .Flush()
                    ' SuppressContent stops the page's own HTML from being appended after the file
                    ' bytes.
                    .SuppressContent = True
                End With
            Catch ex As Exception
                LogWrite("未menu2", System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
                Response.ClearHeaders()
                Response.ContentType = "text/html"
                MSG_STR.Value = ex.Message
                MSG_KBN.Value = "1"
            End Try
        End If

        If Me.処理.Value = "出力処理" Then
            Me.処理.Value = ""
            '  CSVファイル出力処理
            CSV出力処理(Mn.複保F, Me.様式名称.Value)
            Me.実行中.Hide()
        Else
            Me.処理.Value = ""
        End If

    End Sub

    ''' <summary>
    ''' Both paths are normalised with GetFullPath, so ".." segments are resolved before the prefix
    ''' test. The trailing separator means a base of C:\work matches C:\work\a.csv but not
    ''' C:\work2\a.csv.
    ''' </summary>
    Private Function IsWorkPathFile(pPath As String) As Boolean
        If String.IsNullOrEmpty(pPath) Then
            Return False
        End If
        Dim wBase As String = System.IO.Path.GetFullPath(System.Configuration.ConfigurationManager.AppSettings("WorkPath") & System.IO.Path.DirectorySeparatorChar)
        Dim wFull As String = System.IO.Path.GetFullPath(pPath)
        Return wFull.StartsWith(wBase, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function CSV出力処理(複数保険者 As Integer, 様式名 As String) As Boolean
        CSV出力処理 = False
        Dim wNendo As String = ""
        Dim wtcd As String = ""
        Dim whcd As String = ""
        Dim wCsv As New ClsCsvcm
        Dim wOpen As Boolean = False
        Dim wTran As Boolean = False

        wNendo = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")         '2020/10/30 追加
        wtcd = CStr(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        whcd = CStr(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        ' Only the file-name part of the hidden CSV field is used, so any directory in it is
        ' dropped.
        Dim wCsvName As String = System.IO.Path.GetFileName(CSV.Value)

        Dim MENU_DIR As String = System.Configuration.ConfigurationManager.AppSettings("WorkPath")
        ' A fresh folder per export is named OUT_ followed by the TCD and HCD digits run together
        ' and a timestamp down to milliseconds. For example, TCD 13 and HCD 5 start the name with
        ' OUT_135_.
        Dim wFolder As String = "OUT_" & wtcd & whcd _
                                & "_" & System.DateTime.Now.ToString("yyyyMMdd") & "_" & System.DateTime.Now.ToString("HHmmss") & System.DateTime.Now.Millisecond.ToString("000")

        Try
            wCsv.Open()
            wOpen = True

            System.IO.Directory.CreateDirectory(System.IO.Path.Combine(MENU_DIR, wFolder))
            wCsv.CHKCNT = 0
            Select Case 様式.Value
                Case "M繰"
                    wCsv.未繰入金額CSV出力(複数保険者, System.IO.Path.Combine(MENU_DIR, wFolder, wCsvName), wNendo, wtcd, whcd)
                Case "M02"
                    wCsv.未2CSV出力(複数保険者, System.IO.Path.Combine(MENU_DIR, wFolder, wCsvName), wNendo, wtcd, whcd)
                Case "M07"
                    wCsv.未7CSV出力(複数保険者, System.IO.Path.Combine(MENU_DIR, wFolder, wCsvName), wNendo, wtcd, whcd)
            End Select

            ' CHKCNT is reset to 0 before the export and is read afterwards as the record count.
            ' Zero shows a "no data" message and leaves 処理 empty, so nothing is downloaded.
            If wCsv.CHKCNT = 0 Then
                MSG_STR.Value = "出力対象のデータが有りませんでした。"
                MSG_KBN.Value = "1"
                CSV出力処理 = False
            Else
                DWNAME.Value = wCsvName
                DWPATH.Value = System.IO.Path.Combine(MENU_DIR, wFolder, wCsvName)
                Me.処理.Value = "ダウンロード"
                cm.CyouLog_Put(userid.Value, wNendo, wNendo, Me.HNM.Text, "未就学児", "ＣＳＶ出力処理（" & 様式名 & "）（正常終了）", "")
                CSV出力処理 = True
            End If
        Catch ex As Exception
            cm.CyouLog_Put(userid.Value, wNendo, wNendo, Me.HNM.Text, "未就学児", "ＣＳＶ出力処理（" & 様式名 & "）（失敗）", "")
            If wTran = True Then
                wTran = False
                wCsv.DBC.RollbackTransaction()
            End If
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
            CSV出力処理 = False
        Finally
            If wOpen = True Then
                wCsv.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Renames 一括処理 to match what it will do: a selective run when any SEL_ box is checked, a batch
    ''' run when none is.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles SEL_001.CheckedChanged, SEL_002.CheckedChanged, SEL_003.CheckedChanged
        If SelStatus() Then
            一括処理.Text = "選択処理"
        Else
            一括処理.Text = "一括処理"
        End If
    End Sub

    ''' <summary>
    ''' Returns True as soon as any of SEL_001 to SEL_003 is checked.
    ''' </summary>
    Private Function SelStatus() As Boolean
        SelStatus = False
        For index As Integer = 1 To 選択数
            If CType(Page.FindControl("SEL_" + index.ToString("000")), CheckBox).Checked Then
                SelStatus = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' 0 marks every form, 999 copies the SEL_ checkboxes, and any other number marks only that
    ''' index. For example, PriSelSet(2) leaves Sel(1)=0, Sel(2)=1 and Sel(3)=0; index 0 is not set
    ''' here.
    ''' </summary>
    Private Sub PriSelSet(wSel As Integer)
        If wSel = 0 Then    '一括印刷
            For i As Integer = 1 To 選択数
                ReDim Preserve Psel.Sel(i)
                Psel.Sel(i) = 1
            Next
        ElseIf wSel = 999 Then
            For i As Integer = 1 To 選択数
                ReDim Preserve Psel.Sel(i)
                If CType(Page.FindControl("SEL_" + i.ToString("000")), CheckBox).Checked Then
                    Psel.Sel(i) = 1
                Else
                    Psel.Sel(i) = 0
                End If
            Next
        Else
            For i As Integer = 1 To 選択数
                ReDim Preserve Psel.Sel(i)
                If i = wSel Then
                    Psel.Sel(i) = 1
                Else
                    Psel.Sel(i) = 0
                End If
            Next
        End If
        Session("PriSel") = Psel
    End Sub

    ''' <summary>
    ''' Returns 1 (locked) when the ELNORIX_YM value for the prefecture and this user's HCD, read as
    ''' January 1 of that year, falls on or after gﾈﾝﾄﾞ. The result is also written to pm.gLock and
    ''' the session.
    ''' </summary>
    Protected Function SysLock_Get() As Integer
        Dim OdbcDBA As New OdbcDbIf
        Dim OdbcReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim chkYm As String = ""
        SysLock_Get = 0
        pm.gLock = 0
        Try
            OdbcDBA.ConnectKyo("klkyo", "kokuho", "<DB_PASSWORD>", -1)
            strSQL = ""
            strSQL &= " select"
            strSQL &= " ELNORIX_YM"
            strSQL &= " from KLSYSLOCK"
            strSQL &= " where ELNORIX = 1"
            strSQL &= "   and TCD = " & Me.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Single quotes in the user ID are doubled so the value stays inside the SQL string
            ' literal.
            strSQL &= "   and HCD = (select HCD from KLUSER where ID = '" & Replace(Me.guserid, "'", "''") & "')"
            strSQL &= ";"

            OdbcReader = OdbcDBA.ExecuteSql2(strSQL, -1)
            If OdbcReader.HasRows Then
                OdbcReader.Read()
                If Not IsDBNull(OdbcReader("ELNORIX_YM")) Then
                    ' The stored value is given "/01/01". For example, if gﾈﾝﾄﾞ is April 1 of year
                    ' N, a value of N gives January 1 of N, which is earlier, so the result is 0;
                    ' a value of N+1 gives 1.
                    chkYm = OdbcReader("ELNORIX_YM") & "/01/01"
                Else
                    chkYm = ""
                End If
                If Not IsDate(chkYm) Then
                    SysLock_Get = 0
                    pm.gLock = 0
                Else
                    If Date.Parse(chkYm) >= Me.gﾈﾝﾄﾞ Then
                        SysLock_Get = 1
                        pm.gLock = 1
                    Else
                        SysLock_Get = 0
                        pm.gLock = 0
                    End If
                End If
            Else
                SysLock_Get = 0
                pm.gLock = 0
            End If

            Session("Param") = pm

        Catch ex As Exception
            LogWrite("未menu2", System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            ' A failed query counts as locked, not unlocked.
            SysLock_Get = 1
            pm.gLock = 1
            Session("Param") = pm
        Finally
            If OdbcReader IsNot Nothing Then
                OdbcReader.Dispose()
            End If
            OdbcDBA.Disconnect()
            OdbcDBA.Dispose()
        End Try

    End Function

End Class
