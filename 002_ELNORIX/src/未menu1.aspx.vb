Imports System
Imports System.Data.Odbc
Imports System.Text
Imports System.Configuration
Imports System.IO
Imports System.Drawing

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Security.Cryptography
Imports Microsoft
Imports Microsoft.VisualBasic
Partial Public Class 未menu1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Login user ID. It is taken from the klparam cookie on entry, then reloaded from the session
    ''' Param structure on every request, and it is written into the operation log by every
    ''' CyouLog_Put call on this page.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' Two 年月 and 年度 dates that come from the cookie text. VB converts the cookie text to Date
    ''' implicitly, so text that is not a date raises the exception that Page_Load catches and logs.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    ''' <summary>
    ''' Raw, checked cookie text. 終了_Click writes it back into the klparam cookie, so the receiving
    ''' menu gets the same parameters it first sent.
    ''' </summary>
    Dim gklpara As String = ""
    Dim gken As String = ""
    Dim ggap As String = ""
    Dim gopt2 As String = ""
    Dim gopt3 As String = ""
    ''' <summary>
    ''' Set to 1 only when SysLock_Get reports a lock, and SysLock_Get is only called when gopt3 is
    ''' "1" or "2". A new page object is built for each request, so in every other mode this stays 0
    ''' and no lock rule applies.
    ''' </summary>
    Dim gLock As Integer = 0

    Dim gmenu As String                                             'メニュー
    Dim gmenu1 As String
    Dim gmenu2 As String
    Dim gmenu3 As String
    Dim gikbn1 As Integer                                           'メニュー１～３から来た時のモードセット
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String                                            'メニュー１～３によるWHERE条件
    Dim gskbn2 As String
    Dim gskbn3 As String

    Dim gchkkey As String                                           '更新対象のキー
    ''' <summary>
    ''' Sized 0..8.
    ''' </summary>
    Dim gupdchk(8) As String

    ''' <summary>
    ''' Shared helper used for master lookups (Refer, Refer2), wareki conversion and the two log
    ''' writers.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Copy of the session "Param" structure. Every method here that changes it writes the whole
    ''' structure back to Session("Param"), because the page object is rebuilt on each request.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct()

    Dim mae As New ClsMaem
    Dim man As New ClsMan
    Dim kou As New ClsKousin
    ''' <summary>
    ''' Index 1..3 holds the Y繰入金額, Y02 and Y07 columns of 未様式選択表 (1 means the form is selected).
    ''' Prs_有無Set resets it to 0 on each request.
    ''' </summary>
    Dim g選択f(99) As Integer                                       'メニュー選択標識
    ''' <summary>
    ''' Index 1..50 holds FLG01..FLG50 of 未就有無表 (0 means no data yet). Indexes 51..99 are only set,
    ''' to 1, by Prs_ボタンCtrlFk.
    ''' </summary>
    Dim g有無f(99) As Integer                                       'メニュー有無ファイル標識
    ''' <summary>
    ''' Index 1..5 is the progress state that Prs_状況Set derives from 調状況Ｆ. 一括処理_Click reads index 3,
    ''' and 様07_Click reads index 4.
    ''' </summary>
    Dim g状況f(10) As Integer                                       'メニュー状況ファイル標識
    ''' <summary>
    ''' Kept in Session("未menu1") between requests. It holds the chosen 処理 radio, the 複保 flag, the
    ''' SEL_ checkboxes and 再設F, which asks Page_Load to restore those controls once.
    ''' </summary>
    Dim Mn As New ClsCommon.MenuF                                   '未menu用

    Const StHcd全 = 1
    Const EdHcd全 = 887
    ''' <summary>
    ''' StHcd市 and EdHcd市 are the HCD bounds passed to every man and mae call in this page.
    ''' </summary>
    Const StHcd市 = 1
    Const EdHcd市 = 299
    Const StHcd組 = 300
    Const EdHcd組 = 887

    Dim Psel As New ClsCommon.PriSel_Struct                         '印刷選択用
    ''' <summary>
    ''' Number of selectable forms. It sets the loop bound for the SEL_001..SEL_003 checkboxes,
    ''' Mn.選択F and Psel.Sel, which are all indexed from 1.
    ''' </summary>
    Const 選択数 = 3

    ''' <summary>
    ''' Entry on every request. It takes parameters from the one-shot cookie or from the session,
    ''' sets up the controls on first load, restores or creates the menu state, and then refreshes
    ''' the flags, the progress display and the buttons in that order. The click handlers run after
    ''' this and rely on the arrays it filled.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try

            ' The cookie is only present when another menu has just sent the user here. It is read
            ' once and then expired below.
            If Request.Cookies("klparam") IsNot Nothing Then
                Dim val As String = ClsCommon2.引数確認(Request.Cookies("klparam").Value)
                Dim arval() As String
                arval = val.Split(",")
                ' At least 9 comma-separated fields are required, because index 8 (the DSN number)
                ' is read unconditionally. A shorter value leaves the session untouched.
                If arval.Length >= 9 Then
                    Dim w_doumei As Integer = 0
                    ' In VB, comparing a String with Nothing treats Nothing as "", so an empty
                    ' first field skips the copy. The session is still rebuilt from the field
                    ' defaults, and w_doumei stays 0.
                    If arval(0) <> Nothing Then
                        'ユーザーID,道府県番号,保険者番号,年月,年度,区分,県,市組,道府県名,保険者名,初期ロック解除,new-1,2,pass,opt-1,2,3,4,5=Nothing
                        guserid = arval(0)
                        ' These fields convert string to number or date implicitly. A bad value
                        ' raises, and the outer Catch logs it and shows an alert.
                        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = arval(1)
                        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = arval(2)
                        gﾈﾝｹﾞﾂ = arval(3)
                        gﾈﾝﾄﾞ = arval(4)
                        gdiv = arval(5)
                        gken = arval(6)
                        ggap = arval(7)
                        w_doumei = arval(8)
                        ' The optional fields are positional: gopt2 is field 10 and gopt3 is field
                        ' 12. They are read only when the cookie is long enough and otherwise stay
                        ' "".
                        If arval.Length > 10 Then gopt2 = arval(10)
                        If arval.Length > 12 Then gopt3 = arval(12)
                    End If
                    ' Expiring the cookie makes it a single hand-off. Later requests fall through
                    ' to the session branch.
                    Response.Cookies("klparam").Value = Nothing
                    Response.Cookies("klparam").Expires = DateTime.Now.AddDays(-1)

                    pm.gklpara = val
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
                    ' Mode and WHERE fields are cleared because entry through the cookie starts
                    ' fresh. The menu fields copied above are still Nothing at this point.
                    pm.gikbn1 = 0
                    pm.gikbn2 = 0
                    pm.gikbn3 = 0
                    pm.gskbn1 = String.Empty
                    pm.gskbn2 = String.Empty
                    pm.gskbn3 = String.Empty
                    Session("Param") = pm
                    ' Three-digit DSN name, for example field 8 = 5 gives "kl005", and 0 gives
                    ' "kl000".
                    Session("DSN") = "kl" & w_doumei.ToString("d3")

                End If
            End If

            ' With no Param in the session, the attempt is logged with IP, browser, session ID and
            ' user, and the user is sent to the login page.
            If Session("Param") Is Nothing Then
                'ログ出力
                Dim strIPAddress As String = HttpContext.Current.Request.UserHostAddress
                Dim strBrowser As String = Request.Browser.Browser + Request.Browser.Version

                Dim strUser As String = guserid
                If Session("USERID") IsNot Nothing Then
                    strUser = Session("USERID")
                End If
                Dim strError As String = "USERIP=" & strIPAddress & " BROWSER=" & strBrowser & " SSID=" & Session.SessionID & " USER=" & strUser
                cm.LogWrite(strError & " 未MENU1_timeout")
                ' Redirect without False ends the request with a ThreadAbortException, which the
                ' first Catch below swallows, so nothing after this runs.
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                pm = Session("Param")
            End If

            ' The fields are repopulated from pm on every request, so handlers see the session
            ' values even on postbacks that carried no cookie.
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


            ' Control setup that view state keeps afterwards is done only on the first GET.
            If Not IsPostBack Then
                NENDO.ReadOnly = True
                TCD.ReadOnly = True
                TNM.ReadOnly = True
                ' Only ggap = "1" lets the user type an HCD. Otherwise the field is locked and
                ' tinted yellow.
                If ggap = "1" Then
                    HCD.ReadOnly = False
                    HCD.BackColor = System.Drawing.Color.White
                Else
                    HCD.ReadOnly = True
                    HCD.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
                End If
                HNM.ReadOnly = True

                ' For this one hard-coded 年度 value, the date is moved five months forward before
                ' the wareki conversion. Every other 年度 is converted as it is.
                If gﾈﾝﾄﾞ = "2019/01/01" Then
                    NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
                Else
                    NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
                End If
                ' TCD is zero-padded to two digits and HCD to three, for example 5 gives "05" and
                ' 12 gives "012". The padded text is also used in the master lookups.
                TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00") '都道府県　コード
                TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")   '都道府県　名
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
                ﾁｪｯｸ日時.ForeColor = Color.Black
                印刷日時.ForeColor = Color.Black

                処理1.AutoPostBack = True
                処理2.AutoPostBack = True
                処理3.AutoPostBack = True
                処理4.AutoPostBack = True
                処理5.AutoPostBack = True
                処理6.AutoPostBack = True

                ' Each first load sets SYSTEM = 1 in 運用環境 through its own connection.
                Dim cn As New OdbcDbIf
                cn.Connect("kokuho", "kokuho", "kokuho", -1)
                cn.ExecuteSql("UPDATE 運用環境 SET SYSTEM = 1;", -1)
                cn.Disconnect()
            End If



            ' First visit in this session: radio 1, single insurer, no selections. 選択F is grown to
            ' index 3 so that indexes 1..選択数 exist.
            If Session("未menu1") Is Nothing Then
                Mn.処理F = 1
                Mn.県計F = 0                                            '県計
                Mn.複保F = 0                                            '複数保険者
                Mn.継続F = ""                                           '継続区分(未参照)
                Mn.再設F = 0                                            '再設定区分
                For i = 1 To 選択数
                    ReDim Preserve Mn.選択F(i)
                    Mn.選択F(i) = 0
                Next i
                Session("未menu1") = Mn
            Else
                Mn = Session("未menu1")
                ' 再設F is set before leaving for another screen. Here it restores the radios, 複保
                ' and the SEL checkboxes from Mn.
                If Mn.再設F = 1 Then                                    '一覧画面等からの戻り時の再セット
                    Select Case Mn.処理F
                        Case 1 : 処理1.Checked = True : 処理2.Checked = False : 処理3.Checked = False : 処理4.Checked = False : 処理5.Checked = False : 処理6.Checked = False
                        Case 2 : 処理1.Checked = False : 処理2.Checked = True : 処理3.Checked = False : 処理4.Checked = False : 処理5.Checked = False : 処理6.Checked = False
                        Case 3 : 処理1.Checked = False : 処理2.Checked = False : 処理3.Checked = True : 処理4.Checked = False : 処理5.Checked = False : 処理6.Checked = False
                        Case 4 : 処理1.Checked = False : 処理2.Checked = False : 処理3.Checked = False : 処理4.Checked = True : 処理5.Checked = False : 処理6.Checked = False
                        Case 5 : 処理1.Checked = False : 処理2.Checked = False : 処理3.Checked = False : 処理4.Checked = False : 処理5.Checked = True : 処理6.Checked = False
                        Case 6 : 処理1.Checked = False : 処理2.Checked = False : 処理3.Checked = False : 処理4.Checked = False : 処理5.Checked = False : 処理6.Checked = True
                    End Select
                    If Mn.複保F = 1 Then
                        複保.Checked = True
                    Else
                        複保.Checked = False
                    End If
                    For i = 1 To 選択数
                        If Mn.選択F(i) = 1 Then
                            ' The SEL_001..SEL_003 IDs are looked up at page level, so the
                            ' checkboxes must be reachable through Page.FindControl.
                            Dim ctrDymy As CheckBox = Page.FindControl("SEL_" & i.ToString("000"))
                            ctrDymy.Checked = True
                        End If
                    Next i
                End If
                ' Cleared after the restore, so the saved state is applied once and later
                ' postbacks keep what the user changed.
                Mn.再設F = 0
                Session("未menu1") = Mn
            End If

            ' Lock checking runs only in option-3 modes 1 and 2. gLock then limits updates and
            ' hides 様式選択.
            If gopt3 = "1" Or gopt3 = "2" Then                          'オプション３(1:モニター 2:デモ)　の時，ボタンコントロール
                gLock = SysLock_Get()
            End If

            ' Order matters. 有無Set fills g有無f and g選択f, 状況Set fills g状況f and may create the status
            ' row, and ボタンCtrl enables buttons from the selection table and the radios.
            Prs_有無Set()
            Prs_状況Set()

            Prs_ボタンCtrl()
        Catch exTh As Threading.ThreadAbortException
            'Thread.ResetAbortが呼ばれたときは例外をキャッチするだけ
        Catch ex As Exception
            '処理を中止した場合を除く例外が対象
            Dim strIPAddress As String = HttpContext.Current.Request.UserHostAddress
            ' The error log uses guserid, or Session("USERID") when guserid is empty, and the
            ' alert shows only the message.
            Dim strBrowser As String = Request.Browser.Browser + Request.Browser.Version

            Dim strUser As String = guserid
            If strUser = "" AndAlso Session("USERID") IsNot Nothing Then
                strUser = Session("USERID")
            End If
            cm.LogWrite("USERIP=" & strIPAddress & " BROWSER=" & strBrowser & " USER=" & strUser & " 未MENU1_Page_Load  " & ex.Source & ":" & ex.Message)
            JMsgBox("未MENU1_Page_Load", ex.Message)
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the browser confirm prompts for the current radio. Every prompt is cleared first,
    ''' so a prompt from an earlier mode never stays behind.
    ''' </summary>
    Private Sub Prs_ClientCtrl()

        様繰入.OnClientClick = ""
        様02.OnClientClick = ""
        様07.OnClientClick = ""
        一括処理.OnClientClick = ""
        ' 処理3 is the bulk check, and 一括処理 is its only button.
        If 処理3.Checked = True Then
            一括処理.OnClientClick = "return confirm('一括チェック処理を行いますか？');"
        End If
        If 処理4.Checked = True Then
            ' The prompt wording follows the button caption: "選択" when any SEL box is ticked, "一括"
            ' otherwise.
            If SelStatus() Then
                一括処理.OnClientClick = "return confirm('選択印刷処理を行いますか？');"
            Else
                一括処理.OnClientClick = "return confirm('一括印刷処理を行いますか？');"
            End If
        End If
        ' In 処理5 each form button asks before writing its CSV. 一括処理 gets no prompt because ボタンCtrl
        ' disables it in that mode.
        If 処理5.Checked = True Then
            様繰入.OnClientClick = "return confirm('「繰入金額算出基礎表」のＣＳＶ出力を行いますか？');"
            様02.OnClientClick = "return confirm('「様式第２」のＣＳＶ出力を行いますか？');"
            様07.OnClientClick = "return confirm('「様式第７」のＣＳＶ出力を行いますか？');"
        End If
    End Sub
    ''' <summary>
    ''' Saves the on-screen choices into Mn and pm before a handler leaves or prints, so Page_Load
    ''' can restore them when the user comes back.
    ''' </summary>
    Private Sub Prs_処理Ctrl()

        ' Restoring is requested only for 処理2 (form input) and 処理3 (bulk check), the modes whose
        ' handlers redirect away. 複数保険者設定_Click forces it on afterwards.
        If 処理2.Checked = True Or 処理3.Checked = True Then
            Mn.再設F = 1
        Else
            Mn.再設F = 0
        End If


        ' These are radio buttons, so at most one sets 処理F. If none is checked, the earlier value
        ' stays.
        If 処理1.Checked = True Then Mn.処理F = 1
        If 処理2.Checked = True Then Mn.処理F = 2
        If 処理3.Checked = True Then Mn.処理F = 3
        If 処理4.Checked = True Then Mn.処理F = 4
        If 処理5.Checked = True Then Mn.処理F = 5
        If 処理6.Checked = True Then Mn.処理F = 6

        If 複保.Checked = True Then
            Mn.複保F = 1
        Else
            Mn.複保F = 0
        End If
        ' Each SEL_ checkbox state is stored as 1 or 0 at the same index, for example SEL_002
        ' ticked gives 選択F(2) = 1.
        For i = 1 To 選択数
            ReDim Preserve Mn.選択F(i)
            Dim ctrDymy As CheckBox = Page.FindControl("SEL_" & i.ToString("000"))
            Mn.選択F(i) = IIf(ctrDymy.Checked, 1, 0)
        Next i
        Session("未menu1") = Mn

        ' gikbn1 = 1 marks printing for multiple insurers. Every other combination resets it to 0.
        If 処理4.Checked = True And 複保.Checked = True Then
            pm.gikbn1 = 1
        Else
            pm.gikbn1 = 0
        End If
        ' Records this page as gmenu and clears the other mode and condition fields before saving
        ' Param.
        pm.gmenu = "未menu1.aspx"
        pm.gikbn2 = 0
        pm.gikbn3 = 0
        pm.gskbn1 = ""
        pm.gskbn2 = ""
        pm.gskbn3 = ""
        Session("Param") = pm

    End Sub

    ''' <summary>
    ''' Builds and refreshes the flag file through man before reading it. If either step fails, an
    ''' alert is shown and the arrays keep their previous values.
    ''' </summary>
    Private Sub Prs_有無Set()

        Dim rs As OdbcDataReader = Nothing
        Dim sql_visit As String = ""
        Dim con As OdbcDbIf = New OdbcDbIf

        If man.未AN作成(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市) = False Then
            JMsgBox("未就学児有無ファイル", "作成に失敗しました。")
            Exit Sub
        End If
        If man.未AN更新(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市) = False Then
            JMsgBox("未就学児有無ファイル", "更新に失敗しました。")
            Exit Sub
        End If

        ' Left join, so a flag row with no 未様式選択表 match still returns, with NULL Y columns.
        sql_visit = "Select"
        sql_visit &= " U.*"
        sql_visit &= ",Y.*"
        sql_visit &= " From 未就有無表 As U"
        sql_visit &= " Left Join 未様式選択表 As Y"
        sql_visit &= " On U.NENDO = Y.NENDO And U.TCD = Y.TCD And  U.HCD = Y.HCD"
        ' The 年度 date is put in quotes as text, while TCD and HCD are embedded as numbers.
        sql_visit &= " Where U.NENDO ='" & gﾈﾝﾄﾞ & "'"
        sql_visit &= "   And U.TCD =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        sql_visit &= "   And U.HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        sql_visit &= ";"

        ' Both arrays are zeroed before the read, so a missing row leaves every flag 0.
        For i = 0 To 99
            g有無f(i) = 0
            g選択f(i) = 0
        Next

        Try
            con.Connect("kokuho", "kokuho", "kokuho", -1)
            rs = con.ExecuteSql2(sql_visit, -1)
            If rs.HasRows = True Then
                rs.Read()
                ' Only FLG01..FLG50 are read. Indexes 1..3 line up with the three forms used
                ' below.
                g有無f(1) = rs.Item("FLG01")
                g有無f(2) = rs.Item("FLG02")
                g有無f(3) = rs.Item("FLG03")
                g有無f(4) = rs.Item("FLG04")
                g有無f(5) = rs.Item("FLG05")
                g有無f(6) = rs.Item("FLG06")
                g有無f(7) = rs.Item("FLG07")
                g有無f(8) = rs.Item("FLG08")
                g有無f(9) = rs.Item("FLG09")
                g有無f(10) = rs.Item("FLG10")
                g有無f(11) = rs.Item("FLG11")
                g有無f(12) = rs.Item("FLG12")
                g有無f(13) = rs.Item("FLG13")
                g有無f(14) = rs.Item("FLG14")
                g有無f(15) = rs.Item("FLG15")
                g有無f(16) = rs.Item("FLG16")
                g有無f(17) = rs.Item("FLG17")
                g有無f(18) = rs.Item("FLG18")
                g有無f(19) = rs.Item("FLG19")
                g有無f(20) = rs.Item("FLG20")
                g有無f(21) = rs.Item("FLG21")
                g有無f(22) = rs.Item("FLG22")
                g有無f(23) = rs.Item("FLG23")
                g有無f(24) = rs.Item("FLG24")
                g有無f(25) = rs.Item("FLG25")
                g有無f(26) = rs.Item("FLG26")
                g有無f(27) = rs.Item("FLG27")
                g有無f(28) = rs.Item("FLG28")
                g有無f(29) = rs.Item("FLG29")
                g有無f(30) = rs.Item("FLG30")
                g有無f(31) = rs.Item("FLG31")
                g有無f(32) = rs.Item("FLG32")
                g有無f(33) = rs.Item("FLG33")
                g有無f(34) = rs.Item("FLG34")
                g有無f(35) = rs.Item("FLG35")
                g有無f(36) = rs.Item("FLG36")
                g有無f(37) = rs.Item("FLG37")
                g有無f(38) = rs.Item("FLG38")
                g有無f(39) = rs.Item("FLG39")
                g有無f(40) = rs.Item("FLG40")
                g有無f(41) = rs.Item("FLG41")
                g有無f(42) = rs.Item("FLG42")
                g有無f(43) = rs.Item("FLG43")
                g有無f(44) = rs.Item("FLG44")
                g有無f(45) = rs.Item("FLG45")
                g有無f(46) = rs.Item("FLG46")
                g有無f(47) = rs.Item("FLG47")
                g有無f(48) = rs.Item("FLG48")
                g有無f(49) = rs.Item("FLG49")
                g有無f(50) = rs.Item("FLG50")

                ' NULL selection columns from the left join leave the value at 0, meaning not
                ' selected.
                If IsDBNull(rs.Item("Y繰入金額")) = False Then g選択f(1) = rs.Item("Y繰入金額")
                If IsDBNull(rs.Item("Y02")) = False Then g選択f(2) = rs.Item("Y02")
                If IsDBNull(rs.Item("Y07")) = False Then g選択f(3) = rs.Item("Y07")

                ' A red "無" appears only when a form is selected but has no data, for example
                ' 選択f(2) = 1 with 有無f(2) = 0. Any other pair blanks the label.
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
            ' On success the connection is closed before the reader is disposed. On an exception
            ' only the connection object is disposed, in Finally.
            con.Disconnect()
            rs.Dispose()

        Catch ex As Exception
            JMsgBox("有無Set", ex.Message)
        Finally
            con.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Reads the 'M' row of 調状況Ｆ for this 年度, TCD and HCD. It fills the check, print and report
    ''' labels, colours the five-step progress strip, and sets g状況f(1..5). If the row is missing, it
    ''' is created.
    ''' </summary>
    Private Sub Prs_状況Set()

        Dim rs As OdbcDataReader = Nothing
        Dim sql_visit As String = ""
        Dim con As OdbcDbIf = New OdbcDbIf
        ' Marks that the connection is open, so Finally closes it after an exception but not a
        ' second time after a normal finish.
        Dim lopen As Boolean = False

        sql_visit = "Select"
        sql_visit &= " *"
        sql_visit &= " From 調状況Ｆ"
        sql_visit &= " Where NENDO ='" & gﾈﾝﾄﾞ & "'"
        sql_visit &= "   And TCD =" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        sql_visit &= "   And HCD =" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        sql_visit &= "   And DIV ='M'"
        sql_visit &= ";"

        ' Reset on each call, so a state not covered by the branches below leaves every step 0.
        For i = 0 To 10
            g状況f(i) = 0
        Next

        Try
            con.Connect("kokuho", "kokuho", "kokuho", -1)
            lopen = True
            rs = con.ExecuteSql2(sql_visit, -1)
            If rs.HasRows = True Then
                rs.Read()
                ' IsDate guards NULL or invalid values. The label joins the wareki year with "年",
                ' then the month and day, then the stored time text.
                If IsDate(rs.Item("ﾁｪｯｸ日付")) = True Then
                    ﾁｪｯｸ日時.Text = cm.GetWareki(Format(rs.Item("ﾁｪｯｸ日付"), "yyyyMMdd")) & "年" & Format(rs.Item("ﾁｪｯｸ日付"), "M月d日 ") & rs.Item("ﾁｪｯｸ時間").ToString()
                Else
                    ﾁｪｯｸ日時.Text = ""
                End If
                If IsDate(rs.Item("印刷日付")) = True Then
                    印刷日時.Text = cm.GetWareki(Format(rs.Item("印刷日付"), "yyyyMMdd")) & "年" & Format(rs.Item("印刷日付"), "M月d日 ") & rs.Item("印刷時間").ToString()
                Else
                    印刷日時.Text = ""
                End If
                ' The report state is just whether 報告日付 holds a date: black 報告済 with the date, or
                ' red 未報告.
                If IsDate(rs.Item("報告日付")) Then
                    lbl報告.Text = "報告済 " & Format(rs.Item("報告日付"), "yyyy/MM/dd ")
                    lbl報告.Style("color") = "#000000"
                Else
                    lbl報告.Text = "未報告"
                    lbl報告.Style("color") = "#FF0000"
                End If

                ' The flags are tested from the latest step back: 完了 first, then ﾌﾛｯﾋﾟｨ, ﾁｪｯｸ, 画面
                ' and 選択. The first one equal to 1 decides the colours.
                If rs.Item("完了Ｆ") = 1 Then
                    状況1.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                    状況2.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                    状況3.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                    状況4.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                    状況5.BackColor = Color.FromArgb(135, 206, 235)  'Light Blue
                    状況1.ForeColor = Color.FromArgb(128, 0, 0)      'Brown
                    状況2.ForeColor = Color.FromArgb(128, 0, 0)      'Brown
                    状況3.ForeColor = Color.FromArgb(128, 0, 0)      'Brown
                    状況4.ForeColor = Color.FromArgb(128, 0, 0)      'Brown
                    状況5.ForeColor = Color.FromArgb(0, 0, 255)      'Blue
                    矢1.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                    矢2.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                    矢3.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                    矢4.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                    矢1.ForeColor = Color.FromArgb(128, 0, 0)        'Brown
                    矢2.ForeColor = Color.FromArgb(128, 0, 0)        'Brown
                    矢3.ForeColor = Color.FromArgb(128, 0, 0)        'Brown
                    矢4.ForeColor = Color.FromArgb(128, 0, 0)        'Brown
                    矢1.Text = "▼"
                    矢2.Text = "▼"
                    矢3.Text = "▼"
                    矢4.Text = "▼"
                    ' Complete sets every step 1..5.
                    g状況f(1) = 1
                    g状況f(2) = 1
                    g状況f(3) = 1
                    g状況f(4) = 1
                    g状況f(5) = 1
                Else
                    If rs.Item("ﾌﾛｯﾋﾟｨＦ") = 1 Then
                        状況1.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                        状況2.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                        状況3.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                        状況4.BackColor = Color.FromArgb(135, 206, 235)  'Light Blue
                        状況5.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                        状況1.ForeColor = Color.FromArgb(128, 0, 0)      'Brown
                        状況2.ForeColor = Color.FromArgb(128, 0, 0)      'Brown
                        状況3.ForeColor = Color.FromArgb(128, 0, 0)      'Brown
                        状況4.ForeColor = Color.FromArgb(0, 0, 255)      'Blue
                        状況5.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                        矢1.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                        矢2.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                        矢3.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                        矢4.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                        矢1.ForeColor = Color.FromArgb(128, 0, 0)        'Brown
                        矢2.ForeColor = Color.FromArgb(128, 0, 0)        'Brown
                        矢3.ForeColor = Color.FromArgb(128, 0, 0)        'Brown
                        矢4.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                        矢1.Text = "▼"
                        矢2.Text = "▼"
                        矢3.Text = "▼"
                        矢4.Text = "▽"
                        ' Floppy done sets steps 1..4. Step 4 is what 様07_Click tests before
                        ' logging a successful report.
                        g状況f(1) = 1
                        g状況f(2) = 1
                        g状況f(3) = 1
                        g状況f(4) = 1
                        g状況f(5) = 0
                    Else
                        If rs.Item("ﾁｪｯｸＦ") = 1 Then
                            状況1.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                            状況2.BackColor = Color.FromArgb(135, 206, 235)  'Light Blue
                            状況3.BackColor = Color.FromArgb(135, 206, 235)  'Light Blue
                            状況4.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                            状況5.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                            状況1.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                            状況2.ForeColor = Color.FromArgb(0, 0, 255)      'Blue
                            状況3.ForeColor = Color.FromArgb(0, 0, 255)      'Blue
                            状況4.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                            状況5.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                            矢1.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                            矢2.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                            矢3.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                            矢4.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                            矢1.ForeColor = Color.FromArgb(128, 0, 0)        'Brown
                            矢2.ForeColor = Color.FromArgb(128, 0, 0)        'Brown
                            矢3.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                            矢4.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                            矢1.Text = "▼"
                            矢2.Text = "OR"
                            矢3.Text = "▽"
                            矢4.Text = "▽"
                            ' Check done sets steps 1..3. Step 3 is what 一括処理_Click requires
                            ' before a bulk check.
                            g状況f(1) = 1
                            g状況f(2) = 1
                            g状況f(3) = 1
                            g状況f(4) = 0
                            g状況f(5) = 0
                        Else
                            If rs.Item("画面Ｆ") = 1 Then
                                状況1.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                                状況2.BackColor = Color.FromArgb(135, 206, 235)  'Light Blue
                                状況3.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                                状況4.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                                状況5.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                                状況1.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                                状況2.ForeColor = Color.FromArgb(0, 0, 255)      'Blue
                                状況3.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                                状況4.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                                状況5.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                                矢1.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                                矢2.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                                矢3.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                                矢4.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                                矢1.ForeColor = Color.FromArgb(128, 0, 0)        'Brown
                                矢2.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                                矢3.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                                矢4.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                                矢1.Text = "▼"
                                矢2.Text = "▽"
                                矢3.Text = "▽"
                                矢4.Text = "▽"
                                ' Screen input done marks only step 2. Step 3 stays 0, so the bulk
                                ' check is blocked.
                                g状況f(1) = 0
                                g状況f(2) = 1
                                g状況f(3) = 0
                                g状況f(4) = 0
                                g状況f(5) = 0
                            Else
                                ' 選択Ｆ of 0 or 1 both show the initial state with only step 1 set.
                                ' Any other value leaves the colours and flags unchanged.
                                If rs.Item("選択Ｆ") = 1 Or rs.Item("選択Ｆ") = 0 Then
                                    状況1.BackColor = Color.FromArgb(135, 206, 235)  'Light Blue
                                    状況2.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                                    状況3.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                                    状況4.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                                    状況5.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                                    状況1.ForeColor = Color.FromArgb(0, 0, 255)      'Blue
                                    状況2.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                                    状況3.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                                    状況4.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                                    状況5.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                                    矢1.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                                    矢2.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                                    矢3.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                                    矢4.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                                    矢1.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                                    矢2.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                                    矢3.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                                    矢4.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                                    矢1.Text = "▽"
                                    矢2.Text = "▽"
                                    矢3.Text = "▽"
                                    矢4.Text = "▽"
                                    g状況f(1) = 1
                                    g状況f(2) = 0
                                    g状況f(3) = 0
                                    g状況f(4) = 0
                                    g状況f(5) = 0
                                End If
                            End If
                        End If
                    End If
                End If
            Else
                ' No status row yet: man creates it, and the initial state is shown. If creation
                ' fails, Exit Sub still runs Finally, which disconnects because lopen is True.
                If man.未S作(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市) = False Then
                    JMsgBox("状況ファイル", "作成に失敗しました。")
                    Exit Sub
                End If
                状況1.BackColor = Color.FromArgb(135, 206, 235)  'Light Blue
                状況2.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                状況3.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                状況4.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                状況5.BackColor = Color.FromArgb(255, 237, 169)  'Yellow
                状況1.ForeColor = Color.FromArgb(0, 0, 255)      'Blue
                状況2.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                状況3.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                状況4.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                状況5.ForeColor = Color.FromArgb(0, 128, 0)      'Green
                矢1.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                矢2.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                矢3.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                矢4.BackColor = Color.FromArgb(255, 237, 169)    'Yellow
                矢1.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                矢2.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                矢3.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                矢4.ForeColor = Color.FromArgb(0, 128, 0)        'Green
                矢1.Text = "▽"
                矢2.Text = "▽"
                矢3.Text = "▽"
                矢4.Text = "▽"
                g状況f(1) = 1
                g状況f(2) = 0
                g状況f(3) = 0
                g状況f(4) = 0
                g状況f(5) = 0
            End If

            ' lopen is cleared before Finally, so the connection is not closed twice.
            con.Disconnect()
            lopen = False
            rs.Dispose()

        Catch ex As Exception
            JMsgBox("状況Set", ex.Message)
        Finally
            If lopen = True Then
                con.Disconnect()
                rs.Dispose()
            End If
            con.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Disables all form buttons, SEL boxes, 様式選択 and 一括処理 first, then enables only what the
    ''' checked radio allows. Every call therefore rebuilds the button state from scratch.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()

        Prs_ボタンAllCtrl(False)
        様式選択.Enabled = False
        様式選択.ForeColor = Color.Gray
        一括処理.Enabled = False
        一括処理.ForeColor = Color.Gray
        ' Confirm prompts depend only on the radios and SEL boxes, which are already current here.
        Prs_ClientCtrl()

        ' An empty HCD is refilled from the session insurer number and its name is looked up
        ' again.
        If HCD.Text = "" Then
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
        End If

        ' 処理1 enables only the 様式選択 navigation button.
        If 処理1.Checked = True Then
            様式選択.Enabled = True
            様式選択.ForeColor = Color.Purple
        End If
        If 処理2.Checked = True Then
            ' 処理2, 4 and 5 enable only the forms marked 1 in 未様式選択表, through Prs_様式ボタンAllCtrl.
            Prs_様式ボタンAllCtrl(True)
        End If
        ' A bulk check needs gLock = 0. In a locked monitor or demo session the button stays grey.
        If 処理3.Checked = True And gLock = 0 Then
            一括処理.Enabled = True
            一括処理.ForeColor = Color.Navy
        End If
        ' Printing enables the bulk or selected print button together with the selected form
        ' buttons, and Prs_様式ボタンAllCtrl also enables their SEL boxes.
        If 処理4.Checked = True Then
            一括処理.Enabled = True
            一括処理.ForeColor = Color.Navy
            Prs_様式ボタンAllCtrl(True)
        End If
        If 処理5.Checked = True Then
            Prs_様式ボタンAllCtrl(True)
        End If
        ' 処理6 enables every form button regardless of selection, for opening the formula PDFs, but
        ' not 一括処理.
        If 処理6.Checked = True Then
            Prs_ボタンAllCtrl(True)
            一括処理.Enabled = False
            一括処理.ForeColor = Color.Gray
        End If
        ' When locked, 様式選択 is hidden rather than just disabled.
        If gLock = 1 Then
            様式選択.Visible = False
        Else
            様式選択.Visible = True
        End If

        If gopt2 = "1" Then                                         'オプション２　から報告状況を削除
            lbl報告.Visible = False
        Else
            lbl報告.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Multiple-insurer layout. HCD is cleared and locked, the name shows a fixed caption, and
    ''' every g有無f(1..99) is set to 1, so the no-data branches in the form handlers are skipped.
    ''' </summary>
    Private Sub Prs_ボタンCtrlFk()

        複数保険者設定.Enabled = True
        複数保険者設定.ForeColor = System.Drawing.Color.Green
        HCD.Enabled = False
        HCD.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        HCD.Text = ""
        HNM.Text = "複数保険者処理"
        ﾁｪｯｸ日時.Text = ""
        印刷日時.Text = ""
        For i = 1 To 99
            g有無f(i) = 1
        Next

        ' The radio rules here repeat those of Prs_ボタンCtrl, except that 処理4 and 処理5 enable all
        ' three form buttons without consulting 未様式選択表.
        If 処理3.Checked = True And gLock = 0 Then
            一括処理.Enabled = True
            一括処理.ForeColor = Color.Navy
        End If
        If 処理4.Checked = True Then
            様繰入.Enabled = True
            様繰入.ForeColor = System.Drawing.Color.Black
            様02.Enabled = True
            様02.ForeColor = System.Drawing.Color.Black
            様07.Enabled = True
            様07.ForeColor = System.Drawing.Color.Black
            一括処理.Enabled = True
            一括処理.ForeColor = Color.Navy
        End If
        If 処理5.Checked = True Then
            様繰入.Enabled = True
            様繰入.ForeColor = System.Drawing.Color.Black
            様02.Enabled = True
            様02.ForeColor = System.Drawing.Color.Black
            様07.Enabled = True
            様07.ForeColor = System.Drawing.Color.Black
            一括処理.Enabled = False
            一括処理.ForeColor = Color.Gray
        End If
        If 処理6.Checked = True Then
            Prs_ボタンAllCtrl(True)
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
    ''' Walks the whole control tree, depth first, through GetAllControlls. Buttons whose ID
    ''' contains "様0" or "様繰" (the three form buttons) get Enable, and SEL_ checkboxes get Enable
    ''' unless 処理6 is checked.
    ''' </summary>
    Private Sub Prs_ボタンAllCtrl(ByVal Enable As Boolean)

        Dim lista As List(Of Control) = GetAllControlls(Me.Page)

        For Each row As Control In lista
            If Not row Is Nothing Then
                If TypeOf row Is Button Then
                    ' 様式選択 matches neither substring, so this loop never touches it.
                    If DirectCast(row, Button).ID.Contains("様0") = True Or DirectCast(row, Button).ID.Contains("様繰") = True Then
                        DirectCast(row, Button).Enabled = Enable
                        DirectCast(row, Button).ForeColor = IIf(Enable, Color.Black, Color.Gray)
                    End If
                End If
                If TypeOf row Is CheckBox Then
                    If DirectCast(row, CheckBox).ID.Contains("SEL_") = True Then
                        If 処理6.Checked = True Then
                            DirectCast(row, CheckBox).Enabled = False
                        Else
                            DirectCast(row, CheckBox).Enabled = Enable
                        End If
                        ' Outside 処理4, the SEL ticks are cleared as well, so a print selection
                        ' never carries over into another mode.
                        If 処理4.Checked = False Then
                            DirectCast(row, CheckBox).Checked = False
                        End If
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Turns on only the form buttons whose column in 未様式選択表 is 1. Forms not selected keep the
    ''' state Prs_ボタンAllCtrl gave them. Returns True after a full read, or False when an error was
    ''' logged.
    ''' </summary>
    Private Function Prs_様式ボタンAllCtrl(ByVal Enable As Boolean) As Boolean
        Prs_様式ボタンAllCtrl = False
        Dim sb As New StringBuilder
        Dim rs As OdbcDataReader = Nothing
        Dim con As OdbcDbIf = New OdbcDbIf

        sb.Append("SELECT y繰入金額, y02, y07 FROM 未様式選択表 ")
        sb.Append(String.Format("WHERE nendo='{0}' AND tcd={1} AND hcd={2};", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))

        Try
            con.Connect("kokuho", "kokuho", "kokuho", -1)
            rs = con.ExecuteSql2(sb.ToString(), -1)

            If rs.HasRows = True Then
                ' Each column is parsed as an integer. A value that cannot be parsed raises, is
                ' logged below, and leaves the result False.
                While rs.Read()
                    If Integer.Parse(rs.Item("y繰入金額")) = 1 Then
                        DirectCast(Page.FindControl("様繰入"), Button).Enabled = Enable
                        DirectCast(Page.FindControl("様繰入"), Button).ForeColor = IIf(Enable, Color.Black, Color.Gray)
                        ' In print mode, the matching SEL checkbox is enabled for each selected
                        ' form, so only selected forms can be ticked for selective printing.
                        If 処理4.Checked = True Then
                            SEL_001.Enabled = True
                        End If
                    End If
                    If Integer.Parse(rs.Item("y02")) = 1 Then
                        DirectCast(Page.FindControl("様02"), Button).Enabled = Enable
                        DirectCast(Page.FindControl("様02"), Button).ForeColor = IIf(Enable, Color.Black, Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_002.Enabled = True
                        End If
                    End If
                    If Integer.Parse(rs.Item("y07")) = 1 Then
                        DirectCast(Page.FindControl("様07"), Button).Enabled = Enable
                        DirectCast(Page.FindControl("様07"), Button).ForeColor = IIf(Enable, Color.Black, Color.Gray)
                        If 処理4.Checked = True Then
                            SEL_003.Enabled = True
                        End If
                    End If

                End While
            End If
            con.Disconnect()
            rs.Dispose()

            Prs_様式ボタンAllCtrl = True

        Catch ex As Exception
            ' Errors go to the log file only, with no alert, and the buttons stay as far as the
            ' loop got.
            LogWrite("未menu1", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        Finally
            con.Dispose()
        End Try

        Return Prs_様式ボタンAllCtrl
    End Function
    '
    Private Sub 処理_CheckedChanged(sender As Object, e As EventArgs) Handles 処理1.CheckedChanged, 処理2.CheckedChanged, 処理3.CheckedChanged, 処理4.CheckedChanged, 処理5.CheckedChanged, 処理6.CheckedChanged, 複保.CheckedChanged
        ' Recomputes the buttons and prompts whenever a radio or the 複保 box changes, using the
        ' values already posted back.
        Prs_ボタンCtrl()
    End Sub

    ''' <summary>
    ''' Typing a new insurer number switches the whole page to that insurer. It saves the number in
    ''' Param, reformats it to three digits, looks up the name, and reruns the three refresh steps
    ''' in their Page_Load order.
    ''' </summary>
    Protected Sub HCD_TextChanged(sender As Object, e As EventArgs) Handles HCD.TextChanged
        '文字列が全て数値か検証する処理
        If Not IsNumeric(HCD.Text) Then
            ' Non-numeric input is replaced with the current insurer number, so the conversion
            ' below cannot fail on text such as "ab".
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        End If
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CType(HCD.Text, Integer)
        pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CType(HCD.Text, Integer)
        Session("Param") = pm
        ' Reformats the number, for example input "7" gives 7, which is stored and shown as "007".
        HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
        HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
        Prs_有無Set()
        Prs_状況Set()
        Prs_ボタンCtrl()

    End Sub
    ''' <summary>
    ''' Button for the 繰入金額 form. What it does depends on the checked radio: input screen, print,
    ''' CSV export or formula PDF. Prs_処理Ctrl runs first so the choices survive any redirect.
    ''' </summary>
    Protected Sub 様繰入_Click(sender As Object, e As EventArgs) Handles 様繰入.Click
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            ' A locked session cannot build missing data, so the click does nothing when the flag
            ' is 0. The flag comes from this request's Page_Load.
            If g有無f(1) = 0 And gLock = 1 Then Exit Sub                'デモ、更新不可の時、有無フラグのない物はプログラム更新不可
            ' A form that is selected but has no data yet gets its earlier data built through mae
            ' before the input screen opens.
            If g選択f(1) = 1 And g有無f(1) = 0 Then                     'データがない物はプログラム起動しAN作成
                mae.Open()
                '前回データ作成(要件マスタのデータ以外が必要)
                mae.MIS前("繰入金額", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
                mae.Close()
            End If
            ' The update step through kou runs only when not locked. The redirect to the input
            ' screen happens in both cases.
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.未繰入金額更(0)
                kou.Close()
            End If
            ' Redirect without False ends the request here, so none of the branches below run for
            ' 処理2.
            Response.Redirect("未繰入金額画.aspx")
        End If

        If 処理4.Checked = True Then
            ' Marks only Sel(1) for printing before the print window opens.
            PriSelSet(1)
            Window_Open("MPRINT.aspx?P=M", "未繰入金額印刷")
            ' Print, then an operation log entry. The progress display is then refreshed so the
            ' updated status from this step shows on the returned page.
            man.未S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "未就学児", "印刷処理（未繰入金額）", "")
            Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            ' Only fills the hidden fields and sets 処理 to "出力処理". The CSV itself is written when
            ' Button3 posts back.
            CSVFILE_NAME_SET(Mn.複保F, "M繰", "未繰入金額", "未繰入.csv")
        End If

        If 処理6.Checked = True Then
            ' The formula PDF name carries the 年度 year, for example a 年度 in 2023 opens
            ' PDF/M010000_2023.pdf.
            Window_Open("PDF/M010000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    ''' <summary>
    ''' Same flow as 様繰入_Click for 様式第２: flag index 2, previous-data key "様式2M", update through 未02更
    ''' and the 未02画 screen.
    ''' </summary>
    Protected Sub 様02_Click(sender As Object, e As EventArgs) Handles 様02.Click
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(2) = 0 And gLock = 1 Then Exit Sub                'デモ、更新不可の時、有無フラグのない物はプログラム更新不可
            If g選択f(2) = 1 And g有無f(2) = 0 Then                     'データがない物はプログラム起動しAN作成
                mae.Open()
                '前回データ作成(要件マスタのデータ以外が必要)
                mae.MIS前("様式2M", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.未02更(0)
                kou.Close()
            End If
            Response.Redirect("未02画.aspx")
        End If

        If 処理4.Checked = True Then
            ' Sel(2) only. Printing goes through the same man.未S印 call as the 繰入金額 form.
            PriSelSet(2)
            Window_Open("MPRINT.aspx?P=M", "様式第２印刷")
            man.未S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "未就学児", "印刷処理（様式第２）", "")
            Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            ' CSV kind code "M02" picks the 未2CSV出力 branch in CSV出力処理.
            CSVFILE_NAME_SET(Mn.複保F, "M02", "様式第２", "未様2.csv")
        End If

        If 処理6.Checked = True Then
            Window_Open("PDF/M020000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' Same flow for 様式第７: flag index 3, key "様式7M", update through 未07更 and the 未07画 screen.
    ''' Printing calls man.未SFPD1 instead of 未S印.
    ''' </summary>
    Protected Sub 様07_Click(sender As Object, e As EventArgs) Handles 様07.Click
        Prs_処理Ctrl()
        If 処理2.Checked = True Then
            If g有無f(3) = 0 And gLock = 1 Then Exit Sub                'デモ、更新不可の時、有無フラグのない物はプログラム更新不可
            If g選択f(3) = 1 And g有無f(3) = 0 Then                     'データがない物はプログラム起動しAN作成
                mae.Open()
                '前回データ作成(要件マスタのデータ以外が必要)
                mae.MIS前("様式7M", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
                mae.Close()
            End If
            If gLock = 0 Then
                kou.Open()
                kou.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                kou.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                kou.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                kou.未07更(0)
                kou.Close()
            End If
            Response.Redirect("未07画.aspx")
        End If

        If 処理4.Checked = True Then
            PriSelSet(3)
            Window_Open("MPRINT.aspx?P=M", "様式第７印刷")
            man.未SFPD1(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "未就学児", "印刷処理（様式第７）", "")
            ' g状況f(4) was computed in Page_Load, before 未SFPD1 ran in this request. The report
            ' success log therefore depends on the status as it stood before this print.
            If g状況f(4) = 1 Then
                cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "未就学児", "都道府県への報告（成功）", "")
            End If

            ' Refreshing afterwards lets the display pick up any status change made by the print
            ' call.
            Prs_状況Set()
        End If

        If 処理5.Checked = True Then
            CSVFILE_NAME_SET(Mn.複保F, "M07", "様式第７", "未様7.csv")
        End If

        If 処理6.Checked = True Then
            Window_Open("PDF/M070000_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If

    End Sub

    ''' <summary>
    ''' The help PDF name carries the 年度 year, just like the formula PDFs.
    ''' </summary>
    Protected Sub ヘルプ_Click(sender As Object, e As EventArgs) Handles ヘルプ.Click
        Window_Open("PDF/HELP_CHM1_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "ヘルプ")
    End Sub

    Protected Sub 様式選択_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 様式選択.Click
        ' Clears the sub-menu fields and names this page as the menu before leaving.
        pm.gmenu = "未menu1.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        ' Passing False skips the thread abort, so the rest of the page lifecycle still runs
        ' before the redirect response is sent.
        Response.Redirect("未様選画.aspx", False)
    End Sub

    ''' <summary>
    ''' Data input/output screen. It saves the menu state and passes the 調状況Ｆ column ﾁｪｯｸ未Ｆ of this
    ''' insurer's 'M' row to the next page in gikbn1.
    ''' </summary>
    Private Sub データ入出力_Click(sender As Object, e As EventArgs) Handles データ入出力.Click
        Prs_処理Ctrl()
        pm.gmenu = "未menu1.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        ' Convert.ToInt32 turns the looked-up value into the mode integer. A value it cannot
        ' convert raises here, before the redirect.
        pm.gikbn1 = Convert.ToInt32(cm.Refer2("調状況Ｆ", "ﾁｪｯｸ未Ｆ", "NENDO='" & gﾈﾝﾄﾞ & "' AND TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & " AND DIV='M'", ""))
        Session("Param") = pm
        Response.Redirect("未FMENU1.aspx")
    End Sub

    Protected Sub 選択一覧画面_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 様式選択一覧.Click
        Window_Open("未様印刷.aspx", "未就学児 保険者処理様式選択")
    End Sub

    Private Sub 進行状況一覧_Click(sender As Object, e As EventArgs) Handles 進行状況一覧.Click
        Window_Open("進行状況保未.aspx", "未就学児 保険者処理進行状況")
    End Sub

    ''' <summary>
    ''' 再設F is forced to 1 after Prs_処理Ctrl, so the radios and boxes are restored on return whatever
    ''' mode was checked.
    ''' </summary>
    Protected Sub 複数保険者設定_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 複数保険者設定.Click
        Prs_処理Ctrl()
        pm.gmenu = "未menu1.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Mn.再設F = 1
        Session("未menu1") = Mn
        Response.Redirect("複数選択.aspx")
    End Sub


    ''' <summary>
    ''' One button for the bulk check (処理3) and for bulk or selective printing (処理4).
    ''' </summary>
    Private Sub 一括処理_Click(sender As Object, e As EventArgs) Handles 一括処理.Click

        Dim w_fkb As Integer = 0
        If 複保.Checked = True Then
            w_fkb = 1
        End If
        ' A single-insurer check requires step 3 of the progress strip. Otherwise the alert names
        ' the last selected form (Y07 or Y02), or a generic form, and the click ends. For example,
        ' the screen-input state has g状況f(3) = 0 and is blocked.
        If 処理3.Checked = True AndAlso g状況f(3) = 0 And w_fkb = 0 Then
            Dim str最終様式 As String = cm.Refer("未様式選択表", "最終様式", "NENDO='" & gﾈﾝﾄﾞ & "' AND TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            Select Case str最終様式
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
        If 処理3.Checked = True Then                'チェック処理
            Dim uPara As String = ""
            uPara += "MCHECK.aspx?P=M1"
            ' The check page gets the insurer mode after a comma, for example single insurer gives
            ' "MCHECK.aspx?P=M1,0".
            uPara += "," + w_fkb.ToString()
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "未就学児", "チェック処理（一括）", "")
            Response.Redirect(uPara)

        End If

        If 処理4.Checked = True Then                '印刷処理
            ' Any ticked SEL box switches from printing everything (0) to printing only the ticked
            ' forms (999).
            If SelStatus() Then
                PriSelSet(999)
            Else
                PriSelSet(0)
            End If
            Window_Open("MPRINT.aspx?P=M", "一括印刷")
            ' Whether 様式第７ has data decides the call: no data gives 未S印, otherwise 未SFPD1 is used,
            ' as in 様07_Click.
            If g有無f(3) = 0 Then
                man.未S印(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
            Else
                man.未SFPD1(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Mn.複保F, StHcd市, EdHcd市)
            End If
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "未就学児", "印刷処理（一括）", "")

            Prs_状況Set()
        End If
    End Sub

    Private Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        ' Hands the original parameters back through the cookie for one day, so the receiving menu
        ' can read them.
        Response.Cookies("klparam").Value = gklpara
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        Response.Redirect("../KLKYO/KLMENU.aspx", False)
    End Sub
    ''' <summary>
    ''' Writes one line with IP, browser, session ID, user, class and method, plus the exception
    ''' source and message. It falls back to Session("USERID") when guserid is empty.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        'ログ出力
        Dim strIPAddress As String = HttpContext.Current.Request.UserHostAddress
        Dim strBrowser As String = Request.Browser.Browser + Request.Browser.Version

        Dim strSSID As String = String.Empty
        Dim strUser As String = guserid
        Dim strError As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"
        If String.Empty.Equals(strUser) Then
            If Session("USERID") IsNot Nothing Then
                strUser = Session("USERID")
            End If
        End If

        If Session IsNot Nothing Then
            strSSID = Session.SessionID
        End If

        cm.LogWrite(String.Format(strError, strIPAddress, strBrowser, strSSID, strUser, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub


    ''' <summary>
    ''' Returns every descendant of the given control in depth-first order, each parent before its
    ''' children. The top control itself is not included.
    ''' </summary>
    Public Function GetAllControlls(TopControl As Control) As List(Of Control)
        Dim List As List(Of Control) = New List(Of Control)()
        For Each ctl As Control In TopControl.Controls
            List.Add(ctl)
            List.AddRange(GetAllControlls(ctl))
        Next
        Return List
    End Function

    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' The popup has a fixed 900×750 size and position. pTitle becomes the window name, so a
        ' second open with the same title reuses that window.
        Dim myScriptString As String = "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');"
        'WEBコントロールを実行する時
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "", myScriptString, True)
    End Sub

    'JAVASCRIPTのmsgBOXを表示する関数
    'msg1：メッセージのタイトルを入れてください
    'msg2：メッセージの内容を入れてください
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim myScriptString As String
        ' Line breaks and quotes are removed from the message so it cannot end the single-quoted
        ' JavaScript string. The title is inserted unchanged.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        myScriptString = "alert('" + pMsg1 + "\n" + pMsg2 + "');"
        'WEBコントロールを実行する時
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), pMsg1, myScriptString, True)

    End Sub

    ''' <summary>
    ''' Prepares a CSV export without producing it. It copies user, menu, 年度, TCD, HCD and the
    ''' insurer name into hidden fields, with the kind code, file name and form name, and sets 処理 to
    ''' "出力処理" for the Button3 postback.
    ''' </summary>
    Private Function CSVFILE_NAME_SET(ByVal 複数様式 As String, ByVal SET表識別 As String, ByVal 様式名 As String, ByVal ファイル名 As String) As Boolean

        Dim con As OdbcDbIf = New OdbcDbIf
        Dim connect_sw As Boolean = False
        Dim w_ファイル名 As String = ""
        Dim w_様式名 As String = ""
        Dim st異動年月 As String = ""
        Dim ed異動年月 As String = ""
        CSVFILE_NAME_SET = False

        ' These hidden values travel to the browser and back. CSV出力処理 later reads userid, 様式 and
        ' CSV from them, not from the session.
        userid.Value = guserid
        menu.Value = gmenu
        年度_SV.Value = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        TCD_SV.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        HCD_SV.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        HNM_SV.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
        Try
            connect_sw = True
            w_様式名 = 様式名
            w_ファイル名 = ファイル名
            様式.Value = SET表識別
            CSV.Value = w_ファイル名
            様式名称.Value = w_様式名
            処理.Value = "出力処理"

        Catch ex As Exception
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"                    '0:正常 1:エラー
            CSVFILE_NAME_SET = False
        Finally
        End Try

        Return CSVFILE_NAME_SET
    End Function

    ''' <summary>
    ''' ボタン押下時に実行される処理
    ''' 「処理」Hiden項目のステータスで処理分岐を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        ' Two-stage handler driven by the hidden 処理 field. "出力処理" writes the CSV and sets 処理 to
        ' "ダウンロード", and a later postback carrying "ダウンロード" sends the file. Each stage clears 処理 so
        ' it runs once.
        If 処理.Value = "ダウンロード" Then
            処理.Value = "" '初期化
            ' ダウンロードファイル名/ダウンロードファイルパスの設定
            Dim wName As String = DWNAME.Value
            ' Name and path come from the hidden fields that CSV出力処理 filled in on the previous
            ' postback.
            Dim wPath As String = DWPATH.Value

            Try
                ' ダウンロード対象ファイルの情報を他画面で保持するためのhidden項目をクリア
                DWNAME.Value = ""
                ' Cleared before sending, so a repeated postback cannot send the same file again.
                DWPATH.Value = ""

                ' 作業フォルダ以外のファイルはダウンロードしない
                Dim wRoot As String = ConfigurationManager.AppSettings("WorkPath")
                ' When WorkPath is set, the file must sit under it. A separator is added to the
                ' root, so for root D:\work the path D:\workX\a.csv is refused while
                ' D:\work\OUT_1\a.csv passes. Exit Try skips the download quietly.
                If Not String.IsNullOrEmpty(wRoot) AndAlso Not Path.GetFullPath(wPath).StartsWith(Path.GetFullPath(wRoot).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
                    Exit Try
                End If

                ' ファイルダウンロードの設定
                Dim objResponse As HttpResponse = HttpContext.Current.Response
                ' The page output is replaced by the file. Clearing and buffering first keeps
                ' earlier output out of the download.
                objResponse.Clear()
                objResponse.Buffer = True
                objResponse.ContentType = "application/octet-stream"
                objResponse.ContentEncoding = System.Text.Encoding.GetEncoding("shift_jis")
                ' The file name is URL-encoded so that Japanese names survive the header.
                objResponse.AddHeader("content-disposition", "attachment; filename=" + HttpUtility.UrlEncode(wName))
                objResponse.TransmitFile(wPath)
                objResponse.Flush()
                ' SuppressContent stops the normal page markup being appended after the file
                ' bytes.
                objResponse.SuppressContent = True


            Catch ex As Exception

            End Try
        End If

        ' After a successful export, 処理 now holds "ダウンロード", but this request only hides the
        ' progress dialog. The download happens on the next Button3 postback.
        If 処理.Value = "出力処理" Then
            処理.Value = "" '初期化

            ' CSVファイルを生成する処理を実行
            CSV出力処理(Mn.複保F, 様式名称.Value)

            ' モーダルダイアログを閉じる
            実行中.Hide()
        Else
            処理.Value = "" '初期化
        End If

    End Sub

    ''' <summary>
    ''' Writes one CSV through ClsCsvcm into a new folder under WorkPath. On success it stores the
    ''' file name and path in DWNAME and DWPATH for the download stage. Any failure is logged and
    ''' reported through MSG_STR and MSG_KBN.
    ''' </summary>
    Private Function CSV出力処理(ByVal 複数保険者 As Integer, ByVal 様式名 As String) As Boolean


        Dim wnendo As String = ""
        Dim todouhu As String = ""
        Dim hokensha As String = ""
        Dim csvcm As New ClsCsvcm
        Dim connectflg As Boolean = False
        Dim trflg As Boolean = False

        CSV出力処理 = False

        '処理年月をセット（H28/10/01）
        wnendo = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
        '都道府県番号をセット
        todouhu = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        '保険者番号をセット
        hokensha = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ

        Dim strOutputPath As String = ConfigurationManager.AppSettings("WorkPath")
        ' The folder name joins TCD and HCD without padding, then the date and the time with
        ' milliseconds. For example, TCD 5 and HCD 12 give OUT_512_ followed by that stamp, which
        ' keeps exports in separate folders.
        Dim strOutputFolder As String = "OUT_" + todouhu + hokensha + "_" + DateTime.Now.ToString("yyyyMMdd") + "_" + DateTime.Now.ToString("HHmmss") + DateTime.Now.Millisecond.ToString("000")

        Try
            csvcm.Open()
            connectflg = True

            '作業ディレクトリを作成
            Dim di As DirectoryInfo = Directory.CreateDirectory(Path.Combine(strOutputPath, strOutputFolder))
            ' Set to 0 before the export. A count still 0 afterwards is treated as no output.
            csvcm.CHKCNT = 0

            '# 引数
            '#   複数保険者区分
            '#       0:単一保険者
            '#       1:複数保険者
            '#   出力先ファイル（パス＋ファイル名）
            '#   処理年月
            '#   都道府県番号
            '#   保険者番号
            '#戻り
            '#   0：CSV有のデータが存在
            '#      （問題なくデータが出力された場合）
            '#   1：エラー
            '#   2：CSV有のデータが存在しない
            '#      （データが出力されなかった場合）
            Select Case 様式.Value
                ' The kind code comes from the hidden 様式 field set by CSVFILE_NAME_SET. An unknown
                ' code runs no export and ends as "no data".
                Case "M繰"  '様式種類「in」（1：性年別 2：総括）
                    csvcm.未繰入金額CSV出力(複数保険者, Path.Combine(strOutputPath, strOutputFolder, CSV.Value), wnendo, todouhu, hokensha)
                Case "M02"  '様式種類「02」（1：性年別 2：総括）
                    csvcm.未2CSV出力(複数保険者, Path.Combine(strOutputPath, strOutputFolder, CSV.Value), wnendo, todouhu, hokensha)
                Case "M07"  '様式種類「07」（1：性年別 2：総括）
                    csvcm.未7CSV出力(複数保険者, Path.Combine(strOutputPath, strOutputFolder, CSV.Value), wnendo, todouhu, hokensha)
            End Select

            ' No rows: an error message is set and the function returns without setting up a
            ' download. Finally still closes the connection.
            If csvcm.CHKCNT = 0 Then
                MSG_STR.Value = "出力対象のデータが有りませんでした。"
                MSG_KBN.Value = "1"                    '0:正常 1:エラー
                CSV出力処理 = False
                Exit Function
            End If

            ' ダウンロード対象ファイル
            DWNAME.Value = CSV.Value
            ' The download path repeats the exact path given to the exporter, so the download
            ' stage finds the written file.
            DWPATH.Value = Path.Combine(strOutputPath, strOutputFolder, CSV.Value)

            ' 操作ログを記録するためのコード
            処理.Value = "ダウンロード"

            ' The success log uses the user ID read back from the hidden field.
            cm.CyouLog_Put(userid.Value, wnendo, wnendo, HNM.Text, "未就学児", "ＣＳＶ出力処理（" & 様式名 & "）（正常終了）", "")

            CSV出力処理 = True
        Catch ex As Exception
            cm.CyouLog_Put(userid.Value, wnendo, wnendo, HNM.Text, "未就学児", "ＣＳＶ出力処理（" & 様式名 & "）（失敗）", "")

            ' trflg stays False in this method.
            If trflg = True Then
                trflg = False
                csvcm.DBC.RollbackTransaction()
            End If
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"                    '0:正常 1:エラー
            CSV出力処理 = False
        Finally
            If connectflg = True Then
                csvcm.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the report label from the operation log. It starts as red 未報告, and the newest 日付 of
    ''' a '県への報告（成功）' entry for 未就学児 in this 年度 turns it into black 報告済 with that date.
    ''' </summary>
    Private Function 県報告状態() As Boolean

        Dim con As OdbcDbIf = New OdbcDbIf
        Dim connect_sw As Boolean = False
        Dim wsql As New StringBuilder
        Dim rs As OdbcDataReader = Nothing
        Dim wday As String = ""

        県報告状態 = False
        Try
            lbl報告.Text = "未報告"
            lbl報告.Style("color") = "#FF0000"
            con.Connect("kokuho", "kokuho", "kokuho", -1)
            connect_sw = True
            wsql = New StringBuilder
            wsql.Append("SELECT 日付 FROM 調log情報")
            wsql.Append(" WHERE 業務     = '未就学児'")
            wsql.Append("   AND NENDO1   = '" & gﾈﾝﾄﾞ & "'")
            wsql.Append("   AND 動作内容 = '県への報告（成功）'")
            ' Descending order puts the latest entry first, and only that first row is read.
            wsql.Append(" ORDER BY 日付 DESC")
            rs = con.ExecuteSql2(wsql.ToString, -1)
            If rs.HasRows = True Then
                rs.Read()
                wday = rs.Item("日付")
            End If
            If wday <> "" Then
                ' wday is parsed as a date and shown as yyyy/MM/dd. If no row is found, wday stays
                ' "" and the red default remains.
                lbl報告.Text = "報告済 " & Date.Parse(wday).ToString("yyyy/MM/dd")
                lbl報告.Style("color") = "#000000"

            End If
            rs.Dispose()
            県報告状態 = True
        Catch ex As Exception
            JMsgBox("県報告状態 ", ex.Message)
        Finally
            ' Only a connection that was opened is closed. On an error the label keeps the red
            ' default and an alert is shown.
            If connect_sw = True Then
                con.Disconnect()
                con.Dispose()
            End If
        End Try

        Return 県報告状態

    End Function

    ''' <summary>
    ''' Switches the caption between 選択処理 and 一括処理 whenever any SEL box changes, matching the prompt
    ''' chosen in Prs_ClientCtrl.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles SEL_001.CheckedChanged, SEL_002.CheckedChanged, SEL_003.CheckedChanged
        If SelStatus() Then
            一括処理.Text = "選択処理"
        Else
            一括処理.Text = "一括処理"
        End If
    End Sub

    ''' <summary>
    ''' Returns True as soon as any of SEL_001..SEL_003 is ticked, and False when none are.
    ''' </summary>
    Private Function SelStatus() As Boolean
        SelStatus = False
        For i = 1 To 選択数
            Dim ctrDymy As CheckBox = Page.FindControl("SEL_" & i.ToString("000"))
            If ctrDymy.Checked = True Then
                SelStatus = True
                Exit For
            End If
        Next i
    End Function
    '印刷対象選択の設定
    Private Sub PriSelSet(ByVal wSel As Integer)

        ' 0 means print all, so every Sel(1..3) is set to 1.
        If wSel = 0 Then            '一括処理
            For i = 1 To 選択数
                ReDim Preserve Psel.Sel(i)
                Psel.Sel(i) = 1
            Next
        ElseIf wSel = 999 Then      '選択処理
            ' 999 copies the ticks, for example only SEL_003 ticked gives Sel = 0, 0, 1.
            For i = 1 To 選択数
                ReDim Preserve Psel.Sel(i)
                Dim ctrDymy As CheckBox = Page.FindControl("SEL_" & i.ToString("000"))
                If ctrDymy.Checked = True Then
                    Psel.Sel(i) = 1
                Else
                    Psel.Sel(i) = 0
                End If
            Next
        Else
            ' Any other value prints that single form, for example wSel = 2 gives Sel = 0, 1, 0. A
            ' value above 選択数 sets none.
            For i = 1 To 選択数
                ReDim Preserve Psel.Sel(i)
                If i = wSel Then
                    Psel.Sel(i) = 1
                Else
                    Psel.Sel(i) = 0
                End If
            Next
        End If
        ' The selection is stored as Session("PriSel") before the print window is opened.
        Session("PriSel") = Psel

    End Sub

    'ロックの時 1を返す
    Protected Function SysLock_Get() As Integer

        ' Reads the lock year for this prefecture and the user's insurer. It returns 1 and sets
        ' pm.gLock when that year's January 1 is on or after the 年度 date. The result is also
        ' stored in Session("Param").
        Dim rs As OdbcDataReader = Nothing
        Dim con As OdbcDbIf = New OdbcDbIf
        Dim wsql As String = ""
        Dim wdate As String = ""

        SysLock_Get = 0                                     'ロックされていない時
        pm.gLock = 0

        Try
            ' Uses ConnectKyo and the klkyo DSN, unlike the kokuho connections used elsewhere on
            ' this page.
            con.ConnectKyo("klkyo", "kokuho", "kokuho", -1)
            wsql = ""
            wsql &= " select"
            wsql &= " ELNORIX_YM"
            wsql &= " from KLSYSLOCK"
            wsql &= " where ELNORIX = 1"
            wsql &= "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' The insurer comes from the user's KLUSER row, not from the HCD on screen. Quotes in
            ' the ID are doubled.
            wsql &= "   and HCD = (select HCD from KLUSER where ID = '" & If(guserid, "").Replace("'", "''") & "')"
            wsql &= ";"
            rs = con.ExecuteSql2(wsql, -1)
            If rs.HasRows = True Then
                rs.Read()
                ' The year becomes a date by appending "/01/01". A NULL value leaves wdate "",
                ' which IsDate rejects, so the insurer is treated as unlocked.
                If IsDBNull(rs.Item("ELNORIX_YM")) = False Then wdate = rs.Item("ELNORIX_YM") & "/01/01"
                If IsDate(wdate) = False Then                 'ロックされて無くシステム時間を越えている時
                    SysLock_Get = 0
                    pm.gLock = 0
                Else
                    ' For example, with a 年度 in 2023, a stored year of 2024 locks. A stored 2023
                    ' locks only if the 年度 date is January 1, and 2022 leaves it open.
                    If Date.Parse(wdate) >= gﾈﾝﾄﾞ Then              'ロックされている時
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
            LogWrite("未menu1", System.Reflection.MethodBase.GetCurrentMethod.Name, ex)
            ' If the lookup fails, the insurer is treated as locked and the error is logged.
            SysLock_Get = 1
            pm.gLock = 1
            Session("Param") = pm
        Finally
            ' The reader is disposed only if the query returned one. The connection is disposed
            ' and disconnected whatever the outcome.
            If rs IsNot Nothing Then rs.Dispose()
            con.Dispose()
            con.Disconnect()
        End Try

    End Function


End Class
