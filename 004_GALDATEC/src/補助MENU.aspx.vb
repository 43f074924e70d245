Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class 補助MENU
    Inherits System.Web.UI.Page
    'Param以外の
    Dim guserid As String
    ''' <summary>
    ''' The g-prefixed fields below are filled again from Session("Param") on every request in
    ''' Page_Load, so the click handlers always work from the session copy, not from values left
    ''' over from an earlier request.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    ''' <summary>
    ''' gﾈﾝｹﾞﾂ feeds the TUKI label. gﾈﾝﾄﾞ feeds the NENDO label and also drives the date cutoffs in
    ''' Page_Load, 保険基盤削除_Click and 入力制御調交_Click.
    ''' </summary>
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date

    Dim gdiv As Integer      '0:KL以外 1:療養 4:調査
    ''' <summary>
    ''' Holds the whole decoded parameter string from the klparam cookie. 終了_Click writes it back
    ''' into that cookie so the menu page can read the same parameters again.
    ''' </summary>
    Dim gklpara As String = ""
    Dim gken As String = ""
    ''' <summary>
    ''' Only the value "1" leaves 合併処理 and 提出データ有無一覧 enabled; any other value, including empty,
    ''' greys them out.
    ''' </summary>
    Dim ggap As String = ""
    ''' <summary>
    ''' Only the value "2" keeps the 保険者ロック button visible.
    ''' </summary>
    Dim gopt3 As String = ""
    Dim gLock As Integer = 0                        'ｼｽﾃﾑﾛｯｸ

    ''' <summary>
    ''' Only the value "2" keeps the 月報基礎削除 button visible.
    ''' </summary>
    Dim gkis As String = ""              '帳票基礎ﾊﾟﾀｰﾝ用 2018.8.30

    ''' <summary>
    ''' The menu and kbn fields are never read from the cookie. They only pass through
    ''' Session("Param"), and the kbn ones are reset to 0 or "" whenever a fresh cookie is loaded.
    ''' </summary>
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

    ''' <summary>
    ''' Restores the request parameters from either the klparam cookie or the session, and sends the
    ''' user to the login page when neither exists. On the first GET only, it fills the header
    ''' labels and greys out the buttons that do not apply to the current insurer number.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim PARAMstr As String
        Dim PARAMs() As String
        Try
            ' Cookieキーに該当する値を取得する
            If Not Request.Cookies("klparam") Is Nothing Then
                ' The value returned by ClsCommon2.引数確認 is split on commas. Fields are positional,
                ' so the order of items in the cookie must match the indexes read below.
                PARAMstr = ALLANEX.ClsCommon2.引数確認(Request.Cookies("klparam").Value)
                PARAMs = PARAMstr.Split(","c)
                If PARAMs.Length >= 7 Then
                    Dim nect As Integer = 0
                    ' In VB, comparing a String with Nothing treats Nothing as "". An empty first
                    ' field therefore skips loading, but the default-valued fields are still
                    ' stored into Session("Param") below.
                    If PARAMs(0) <> Nothing Then
                        guserid = PARAMs(0)
                        ' CInt and CDate throw on text that does not convert. That exception lands
                        ' in the general Catch, which logs it and shows an alert instead of
                        ' loading the page.
                        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = CInt(PARAMs(1))
                        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(PARAMs(2))
                        gﾈﾝｹﾞﾂ = CDate(PARAMs(3))
                        gﾈﾝﾄﾞ = CDate(PARAMs(4))
                        gdiv = CInt(PARAMs(5))
                        gken = PARAMs(6)
                        ggap = PARAMs(7)
                        nect = CInt(PARAMs(8))
                        gkis = PARAMs(11)
                        gopt3 = PARAMs(12)                  '保険者ﾛｯｸ=2
                    End If
                    'cookieに値を設定する(ｸｯｷｰﾎﾞｯｸｽを空にする前に行うこと)
                    Response.Cookies("klparam").Value = Nothing
                    ' Expiring the cookie makes the browser drop it. Later postbacks then take the
                    ' Else branch below and read Session("Param") instead of parsing the cookie
                    ' again.
                    Response.Cookies("klparam").Expires = DateTime.Now.AddDays(-1)

                    pm.gklpara = PARAMstr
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
                    pm.gopt3 = gopt3
                    pm.gkis = gkis
                    ' The kbn values start empty for every new cookie load. This page never
                    ' changes them afterwards.
                    pm.gikbn1 = 0
                    pm.gikbn2 = 0
                    pm.gikbn3 = 0
                    pm.gskbn1 = ""
                    pm.gskbn2 = ""
                    pm.gskbn3 = ""
                    Session("Param") = pm
                    ' The data source name is "kl" plus the number padded to three digits. For
                    ' example, nect = 7 gives "kl007", and nect = 12 gives "kl012".
                    Session("DSN") = "kl" & nect.ToString("d3")           'dsn切替
                End If
            End If
            ' This branch is reached when there is no cookie and no session, for example after a
            ' session timeout or when the page is opened directly by URL.
            If Session("Param") Is Nothing Then                                 ' 外部ファイルからのURL起動
                Dim sUp = System.Web.HttpContext.Current.Request.UserHostAddress
                Dim sBr = Request.Browser.Browser & Request.Browser.Version
                ' The logged user falls back from the cookie user id to Session("USERID"), so the
                ' log line can still identify someone when the cookie was absent.
                Dim sUSER = guserid
                If Not (Session("USERID") Is Nothing) Then
                    sUSER = CStr(Session("USERID"))
                End If
                Dim sLog = "USERIP=" & sUp & " BROWSER=" & sBr & " SSID=" & Session.SessionID & " USER=" & sUSER
                'ﾛｸﾞ書込
                cm.LogWrite(sLog & " " & "補助MENU_timeout")
                ' Redirect with the default endResponse ends the request by raising
                ' ThreadAbortException. The first Catch swallows it, so it is not logged as an
                ' error.
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                pm = CType(Session("Param"), ClsCommon.Param_Struct)
            End If

            ' The fields are copied back from pm even right after the cookie path built it. This
            ' way both paths leave the page in the same state.
            gklpara = pm.gklpara
            guserid = pm.guserid
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
            gdiv = pm.gdiv
            gken = pm.gken
            ggap = pm.ggap
            gopt3 = pm.gopt3
            gkis = pm.gkis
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

            ' Labels and button states are set only on the first GET. On postback, the controls
            ' keep these settings through view state.
            If IsPostBack = False Then
                ' GetWareki is given the date as a yyyyMMdd string. "年度" is appended to its
                ' result.
                NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
                ' The "M月" format adds the month without a leading zero, so April is shown as
                ' "4月".
                TUKI.Text = cm.GetWareki(gﾈﾝｹﾞﾂ.ToString("yyyyMMdd")) & "年" & gﾈﾝｹﾞﾂ.ToString("M月")

                ' The number is padded to two digits, so 1 becomes "01". The padded text is then
                ' used in the lookup condition on the next line.
                TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
                TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")

                ' The number is padded to three digits, so 5 becomes "005". The master lookup also
                ' filters on the prefecture number.
                HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
                HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & HCD.Text, "")
                If ggap <> "1" Then         '合算処理について
                    Me.合併処理.Enabled = False
                    Me.合併処理.ForeColor = Drawing.Color.Gray
                    With Me.提出データ有無一覧
                        .Enabled = False
                        .ForeColor = Drawing.Color.Gray
                    End With
                End If

                If gkis <> "2" Then         '帳票基礎ﾊﾟﾀｰﾝ用 2018.8.30
                    月報基礎削除.Visible = False
                End If

                If gopt3 <> "2" Then         '保険者ﾛｯｸﾎﾞﾀﾝも管理者以外は非表示
                    保険者ロック.Visible = False
                End If

                所属.Visible = False    '管理者は所属選択ﾎﾞﾀﾝも非表示

                '療養機能未対応20171030
                ''対象としてないものはボタン選択不可
                ''     保険者      ： 事務の一般:1-299
                ''     都道府県(後期) : 900 - 999
                Dim vA As New List(Of String)
                ' vA collects the IDs of buttons to grey out later. 運用環境 is always included.
                vA.Add("運用環境")

                ' 別添１削除 is disabled when gken is "1", or the number is below 300, or it is in
                ' 900–998. So number 0 disables it, and number 350 with gken "1" disables it too.
                If gken = "1" Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ < 300 _
                    Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 900 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 998) Then
                    vA.Add("別添１削除")
                End If

                ' Unlike the check above, this one excludes 0 and ignores gken. Number 0 therefore
                ' keeps 別添２削除 enabled, while 150 and 950 disable it.
                If (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 1 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ < 300) _
                    Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 900 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 998) Then
                    vA.Add("別添２削除")
                End If

                ' The ranges 300–899 and 999 or more are the exact complement of "below 300 or
                ' 900–998". Every integer falls into one group or the other: 350 or 999 disable
                ' these buttons, while 150 or 950 leave them enabled.
                If (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                    Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("保険基盤削除")
                End If

                If (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                    Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("保健事業削除")
                End If

                If (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                    Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("変更決定削除")
                End If

                If (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                    Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("未就学児削除")
                End If

                If (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                    Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("産前産後削除")
                End If
                '療養機能追加20170920
                If (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                   Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("調動作ログ")
                End If


                ' Same ranges as above, with 0 added. Number 0 therefore greys out all the 様式選択ログ
                ' buttons and 入力制御調交.
                If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 _
                    Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                    Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("様式選択ログ_保険基盤")
                End If

                If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 _
                     Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                     Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("様式選択ログ_保健事業")
                End If

                If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 _
                     Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                     Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("様式選択ログ_特々調")
                End If

                If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 _
                     Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                     Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("様式選択ログ_普調特調")
                End If

                If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 _
                     Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                     Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("様式選択ログ_未就学児")
                End If

                If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 _
                     Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                     Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("様式選択ログ_産前産後")
                End If

                If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 _
                     Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 300 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 899) _
                     Or gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 999 Then
                    vA.Add("入力制御調交")
                End If

                ' Same ranges as the 別添１ check, but without the gken test. So 250 disables 入力制御療給
                ' and 400 keeps it.
                If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ < 300 Or (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= 900 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= 998) Then
                    vA.Add("入力制御療給")
                End If
                For Each s In vA
                    ' Each string must match the ID of a Button on this page. If FindControl finds
                    ' nothing, the next line throws, and the exception is handled by the general
                    ' Catch below.
                    Dim b As Button = CType(Me.Page.FindControl(s), Button)
                    b.Enabled = False
                    b.ForeColor = Drawing.Color.Gray
                Next

                ' Once the year date passes the fixed date in the condition, 賦課限度額 is greyed out.
                If gﾈﾝﾄﾞ > CDate("2025/01/01") Then    '賦課限度額. 20250109
                    賦課限度額.Enabled = False
                    賦課限度額.ForeColor = Drawing.Color.Gray
                End If

            End If

        Catch ex0 As System.Threading.ThreadAbortException
        Catch ex As Exception
            ' Builds the same IP, browser and user prefix as the timeout log. The user is taken
            ' from the session when the cookie gave none.
            Dim sUp = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim sBr = Request.Browser.Browser & Request.Browser.Version
            Dim sUSER = guserid
            If sUSER = "" Then
                If Not (Session("USERID") Is Nothing) Then
                    sUSER = CStr(Session("USERID"))
                End If
            End If
            cm.LogWrite("USERIP=" & sUp & " BROWSER=" & sBr & " USER=" & sUSER & " " & "補助MENU_Page_Load" & "  " & ex.Source & ":" & ex.Message)
            ' The method name is used as the alert title and as the script key.
            JMsgBox("補助MENU_Page_Load", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Only shows an alert; no navigation happens.
    ''' </summary>
    Protected Sub 運用環境_Click(sender As Object, e As EventArgs) Handles 運用環境.Click
        JMsgBox("まだ動作しません。", "")
    End Sub

    Protected Sub 保険者マスタ_Click(sender As Object, e As EventArgs) Handles 保険者マスタ.Click
        Response.Redirect("H-MNT.aspx")
    End Sub

    Protected Sub 報告マスタ_Click(sender As Object, e As EventArgs) Handles 報告マスタ.Click
        Response.Redirect("報告選択.aspx")
    End Sub

    Protected Sub 作成者_Click(sender As Object, e As EventArgs) Handles 作成者.Click

        Response.Redirect("SMST2.aspx")
    End Sub

    Protected Sub 賦課限度額_Click(sender As Object, e As EventArgs) Handles 賦課限度額.Click
        Response.Redirect("賦課限度画.aspx")
    End Sub

    ''' <summary>
    ''' gdiv is set to 1 and saved to the session before the window opens, so the print page reads
    ''' it. The value stays in the session for later pages until a new cookie reload.
    ''' </summary>
    Protected Sub 補正係数_変更申請_Click(sender As Object, e As EventArgs) Handles 補正係数_変更申請.Click
        pm.gdiv = 1
        Session("Param") = pm
        Try
            ' Window_Open only registers script, so the popup opens in the browser after this
            ' postback's response has loaded.
            Window_Open("補正係数設定印刷.aspx", "印刷画面")
        Catch ex As Exception
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the 変更申請 button, but with gdiv set to 2.
    ''' </summary>
    Protected Sub 補正係数_実績報告_Click(sender As Object, e As EventArgs) Handles 補正係数_実績報告.Click
        pm.gdiv = 2
        Session("Param") = pm
        Try
            Window_Open("補正係数設定印刷.aspx", "印刷画面")
        Catch ex As Exception
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        End Try
    End Sub

    Protected Sub 給付率_Click(sender As Object, e As EventArgs) Handles 給付率.Click
        Response.Redirect("給付率2.aspx")
    End Sub

    Protected Sub 所属_Click(sender As Object, e As EventArgs) Handles 所属.Click
        JMsgBox("まだ動作しません。", "")
    End Sub

    Protected Sub 保険者ロック_Click(sender As Object, e As EventArgs) Handles 保険者ロック.Click
        Response.Redirect("システムロック.aspx")
    End Sub

    Protected Sub 算定省令マスタ_Click(sender As Object, e As EventArgs) Handles 算定省令マスタ.Click
        Response.Redirect("算定省令.aspx")
    End Sub

    '削除処理
    Protected Sub 事業月報削除_Click(sender As Object, e As EventArgs) Handles 事業月報削除.Click
        Response.Redirect("月報削除.aspx")
    End Sub

    Protected Sub 事業年報削除_Click(sender As Object, e As EventArgs) Handles 事業年報削除.Click
        Response.Redirect("年報削除.aspx")
    End Sub

    Protected Sub 変更申請削除_Click(sender As Object, e As EventArgs) Handles 変更申請削除.Click
        Response.Redirect("変申削除.aspx")
    End Sub

    Protected Sub 実績報告削除_Click(sender As Object, e As EventArgs) Handles 実績報告削除.Click
        Response.Redirect("実績削除.aspx")
    End Sub

    Protected Sub 別添１削除_Click(sender As Object, e As EventArgs) Handles 別添１削除.Click
        Response.Redirect("別添1削除.aspx")
    End Sub

    Protected Sub 別添２削除_Click(sender As Object, e As EventArgs) Handles 別添２削除.Click
        Response.Redirect("別添2削除.aspx")
    End Sub

    Protected Sub 実態調査削除_Click(sender As Object, e As EventArgs) Handles 実態調査削除.Click
        Response.Redirect("実態削除.aspx")
    End Sub

    Protected Sub 月報基礎削除_Click(sender As Object, e As EventArgs) Handles 月報基礎削除.Click
        Response.Redirect("基礎削除.aspx")
    End Sub


    ''' <summary>
    ''' Years on or after the cutoff date in the condition go to the 2 version of the page; earlier
    ''' years go to the original page.
    ''' </summary>
    Protected Sub 保険基盤削除_Click(sender As Object, e As EventArgs) Handles 保険基盤削除.Click
        '2026年度版以降対応 20250213
        If gﾈﾝﾄﾞ >= CDate("2026/01/01") Then
            Response.Redirect("基盤削除2.aspx")
            Exit Sub
        End If
        Response.Redirect("基盤削除.aspx")
    End Sub

    Protected Sub 保健事業削除_Click(sender As Object, e As EventArgs) Handles 保健事業削除.Click
        Response.Redirect("事業削除.aspx")
    End Sub

    Protected Sub 変更決定削除_Click(sender As Object, e As EventArgs) Handles 変更決定削除.Click
        Response.Redirect("変決削除.aspx")
    End Sub

    Protected Sub 未就学児削除_Click(sender As Object, e As EventArgs) Handles 未就学児削除.Click
        Response.Redirect("未就削除.aspx")
    End Sub

    Protected Sub 産前産後削除_Click(sender As Object, e As EventArgs) Handles 産前産後削除.Click
        Response.Redirect("産前削除.aspx")
    End Sub

    '制御
    Protected Sub 動作ログ_Click(sender As Object, e As EventArgs) Handles 動作ログ.Click
        Try
            ' Unlike the other log buttons, 動作ログ is never added to vA, so it stays enabled for
            ' every insurer number.
            Window_Open("LOG一覧.aspx", "印刷画面")
        Catch ex As Exception
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        End Try

    End Sub

    Protected Sub 調動作ログ_Click(sender As Object, e As EventArgs) Handles 調動作ログ.Click
        Try
            Window_Open("調LOG一覧.aspx", "印刷画面")
        Catch ex As Exception
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' This handler is bound to the 様式選択ログ_保険基盤 button even though its own name lacks that suffix.
    ''' </summary>
    Protected Sub 様式選択ログ_Click(sender As Object, e As EventArgs) Handles 様式選択ログ_保険基盤.Click
        Try
            Window_Open("基LOG印刷.aspx", "印刷画面")
        Catch ex As Exception
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        End Try
    End Sub

    Protected Sub 様式選択ログ_保健事業_Click(sender As Object, e As EventArgs) Handles 様式選択ログ_保健事業.Click
        Try
            Window_Open("事LOG印刷.aspx", "印刷画面")
        Catch ex As Exception
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        End Try
    End Sub

    Protected Sub 様式選択ログ_特々調_Click(sender As Object, e As EventArgs) Handles 様式選択ログ_特々調.Click
        Try
            Window_Open("特LOG印刷.aspx", "印刷画面")
        Catch ex As Exception
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        End Try
    End Sub

    Protected Sub 様式選択ログ_普調特調_Click(sender As Object, e As EventArgs) Handles 様式選択ログ_普調特調.Click
        Try
            Window_Open("変LOG印刷.aspx", "印刷画面")
        Catch ex As Exception
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        End Try
    End Sub

    Protected Sub 様式選択ログ_未就学児_Click(sender As Object, e As EventArgs) Handles 様式選択ログ_未就学児.Click
        Try
            Window_Open("未LOG印刷.aspx", "印刷画面")
        Catch ex As Exception
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        End Try
    End Sub

    Protected Sub 様式選択ログ_産前産後_Click(sender As Object, e As EventArgs) Handles 様式選択ログ_産前産後.Click
        Try
            Window_Open("産LOG印刷.aspx", "印刷画面")
        Catch ex As Exception
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The same year cutoff as 保険基盤削除 chooses between the 2 page and the original page.
    ''' </summary>
    Protected Sub 入力制御調交_Click(sender As Object, e As EventArgs) Handles 入力制御調交.Click
        '2026年度版以降対応 20250213
        If gﾈﾝﾄﾞ >= CDate("2026/01/01") Then
            Response.Redirect("入力制御調交2.aspx")
            Exit Sub
        End If
        Response.Redirect("入力制御調交.aspx")
    End Sub

    Private Sub 入力制御療給_Click(sender As Object, e As EventArgs) Handles 入力制御療給.Click
        Response.Redirect("入力制御療給.aspx")
    End Sub

    '補助
    Protected Sub 提出データ有無一覧_Click(sender As Object, e As EventArgs) Handles 提出データ有無一覧.Click
        '20171030保健事業帳票未対応
        Try
            Window_Open("提出データ有無一覧.aspx", "印刷画面")
        Catch ex As Exception
            JMsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        End Try
    End Sub

    Protected Sub 合併処理_Click(sender As Object, e As EventArgs) Handles 合併処理.Click
        Response.Redirect("合算MENU.aspx")
    End Sub

    '戻るボタン
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        ' The saved parameter string is restored into the cookie for one day, because Page_Load
        ' expired it and the menu page reads its input from klparam.
        Response.Cookies("klparam").Value = gklpara
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        ' Passing False lets the response finish normally without raising ThreadAbortException.
        Response.Redirect("../KLKYO/KLMENU.aspx", False)

    End Sub

    ''' <summary>
    ''' Every call uses the empty string as the script key. Only the first registration in a
    ''' response runs, which fits because each handler opens at most one window.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and both quote characters are removed so the text cannot end the
        ' single-quoted JavaScript literal built on the next line.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' Using pMsg1 as the key means two alerts with the same title in one response show only
        ' once. The "\n" becomes a line break inside the alert.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)

    End Sub




End Class
