Imports System.Data.Odbc
Imports System.Threading
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls


''' <summary>
''' Menu page that reads the comma-separated parameter cookie "klparam" and fills the insurer,
''' fiscal-year, year and month dropdowns from it. Btn_Ctl enables each menu button from the user's
''' kluser row and the klnendo row. Several button handlers write a fresh cookie through Para_Set
''' and then redirect to a year-specific application path.
''' </summary>
Public Class KLMENU
    Inherits System.Web.UI.Page

    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As DateTime
    Dim gﾈﾝﾄﾞ As DateTime
    Dim gdiv As Integer

    Dim gikbn1, gikbn2, gikbn3 As Integer
    Dim gskbn1, gskbn2, gskbn3 As String
    Dim gchkkey As String

    Dim gupdchk(8) As String

    ''' <summary>
    ''' Shared helper used for logging, single-value lookups (Refer) and era labels (GetWareki).
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Parameter block filled on every request in Page_Load from kluser and refilled in Para_Set
    ''' from the current dropdown choices before any redirect.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct
    ''' <summary>
    ''' Page fields are rebuilt on each request, so this is always taken again from the cookie in
    ''' Page_Load. Page_Load runs before postback click handlers, so Para_Set sees the value read in
    ''' the same request. It goes into every kluser query with single quotes doubled.
    ''' </summary>
    Dim stUserId As String = ""
    ''' <summary>
    ''' dtNendo receives one date per fiscal-year entry while the year dropdowns are built.
    ''' </summary>
    Dim dtNen As DateTime, dtNendo As DateTime()
    Dim itHcd As Integer()

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' ページのロードイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim ﾄﾞﾗｲﾊﾞ As Odbc.OdbcDataReader = Nothing
        Dim strsql As String = ""
        Dim db As New OdbcDbIf
        Dim stnendo As String = ""
        Dim stnenymd As String = ""
        Dim stgetu As String = ""
        Dim stHcd As String = ""
        Dim idate As Integer = 0
        Dim annen As Integer = 0
        Try
            ''------------------------------------------------------------
            '' ﾊﾟﾗﾒｰﾀ分解
            ''------------------------------------------------------------
            If Not Request.Cookies("klparam") Is Nothing Then
                ' The cookie text passes through ClsCommon2.引数確認 before splitting. Fields are read
                ' by position: 0 user id, 2 insurer number, 3 year-month date, 4 fiscal year,
                ' which is the same order Para_Set writes.
                Dim retcookie As String = ClsCommon2.引数確認(Request.Cookies("klparam").Value)
                Dim prmarry() As String = retcookie.Split(",")
                If prmarry Is Nothing Then
                    Dim stIP As String = HttpContext.Current.Request.UserHostAddress
                    Dim browser_info As String = Request.Browser.Browser + Request.Browser.Version
                    If Not (Session.Item("USERID") Is Nothing) Then
                        stUserId = Session.Item("USERID")
                    End If

                    ' Each log line identifies the client IP, browser, session and user. The tag
                    ' after it tells which exit path was taken.
                    Dim msgID As String = "USERIP=" & stIP & " BROWSER=" & browser_info & " SSID=" & Session.SessionID & " USER=" & stUserId
                    cm.LogWrite(msgID & " KLMENU_timeout_1 CK=" & retcookie)

                    ' Response.Redirect without a second argument ends the request by raising
                    ' ThreadAbortException. The outer empty Catch absorbs it, so a redirect is not
                    ' logged as an error.
                    Response.Redirect("login.aspx?mode=timeout")

                End If
                ' Each field is taken only if the cookie is long enough to hold it. Missing fields
                ' stay "", and the defaulting further down keys on that.
                If prmarry.Length > 0 Then
                    stUserId = prmarry(0)
                End If
                If prmarry.Length > 2 Then
                    stHcd = prmarry(2)
                End If
                If prmarry.Length > 4 Then
                    stnendo = prmarry(4)
                End If
                If prmarry.Length > 3 Then
                    ' Val drops leading zeros. For a field starting "2024/05/01", stnenymd becomes
                    ' "2024/01/01" and stgetu becomes "5", which matches the "1".."12" values of
                    ' dlTuki. The field must be at least 7 characters for both Substring calls.
                    stnenymd = Val(prmarry(3).Substring(0, 4)) & "/01/01"
                    stgetu = Val(prmarry(3).Substring(5, 2))
                End If
                ' A cookie without a user id is treated like a session timeout. It is logged with
                ' the raw cookie text and sent back to the login page.
                If stUserId = "" Then
                    Dim stIP As String = HttpContext.Current.Request.UserHostAddress
                    Dim browser_info As String = Request.Browser.Browser + Request.Browser.Version
                    If Not (Session.Item("USERID") Is Nothing) Then
                        stUserId = Session.Item("USERID")
                    End If

                    Dim msgID As String = "USERIP=" & stIP & " BROWSER=" & browser_info & " SSID=" & Session.SessionID & " USER=" & stUserId
                    cm.LogWrite(msgID & " KLMENU_timeout_1 CK=" & retcookie)

                    Response.Redirect("login.aspx?mode=timeout")
                End If
            Else
                ' No cookie at all is logged under the _2 tag and also sent to the login page.
                Dim stIP As String = HttpContext.Current.Request.UserHostAddress
                Dim browser_info As String = Request.Browser.Browser + Request.Browser.Version
                If Not (Session.Item("USERID") Is Nothing) Then
                    stUserId = Session.Item("USERID")
                End If

                Dim msgID As String = "USERIP=" & stIP & " BROWSER=" & browser_info & " SSID=" & Session.SessionID & " USER=" & stUserId
                cm.LogWrite(msgID & " KLMENU_timeout_2")

                Response.Redirect("login.aspx?mode=timeout")
            End If

            ' These lookups run on every request, postbacks included, so pm holds the user's
            ' insurer number, prefecture number and ken/gap flags before any event handler runs.
            pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = cm.Refer("kluser", "hcd", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")
            pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = cm.Refer("kluser", "tcd", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")
            pm.gken = cm.Refer("kluser", "ken", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")
            pm.ggap = cm.Refer("kluser", "gap", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")

            pm.gTitanNo = cm.Refer("kluser", "titan", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")

            ' Without an insurer in the cookie, the user's own insurer from kluser is preselected.
            If stHcd = "" Then
                stHcd = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            End If
            ' The dropdowns are built only on the first request. On postbacks their items and
            ' selections come back from view state, so the cookie values are not applied again.
            If Not IsPostBack Then
                ' The session DSN name is "KL" plus the insurer number padded to three digits, for
                ' example 5 gives "KL005".
                Session.Item("DSN") = "KL" + pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3")
                dlTuki.Items.Clear()
                For i As Integer = 0 To 11
                    dlTuki.Items.Add(New ListItem((i + 1).ToString + " 月", (i + 1).ToString))
                Next
                ' Picks the month from the cookie. If nothing matches, SelectedIndex keeps the
                ' list default.
                For ix As Integer = 0 To dlTuki.Items.Count - 1
                    If dlTuki.Items(ix).Value = stgetu Then
                        dlTuki.SelectedIndex = ix
                        Exit For
                    End If
                Next


                '年度のドロップダウン作成
                idate = Integer.Parse(Now.ToString("yyyy")) + 1
                ' The range runs from next calendar year down to 2015. Running in 2025 gives idate
                ' 2026, so the loop makes 12 fiscal-year entries from 2026 down to 2015, newest
                ' first.
                annen = Integer.Parse(DateTime.Parse("2015/01/01").ToString("yyyy"))
                dtNen = DateTime.Parse(idate.ToString & "/01/01")
                dlNendo.Items.Clear()
                dlNen.Items.Clear()
                For i As Integer = 0 To idate - annen
                    dlNendo.Items.Add(New ListItem(cm.GetWareki(dtNen) + " 年度", dtNen.ToString))
                    ' For 2019 an extra year entry labelled from 2019/05/01 is added just above
                    ' the normal 2019 entry, and both share the same value. dlNen therefore has
                    ' one more item than dlNendo, and Gengou_Sel moves between those two adjacent
                    ' entries.
                    If DateTime.Compare(dtNen, CDate("2019/01/01")) = 0 Then
                        dlNen.Items.Add(New ListItem(cm.GetWareki("20190501") + " 年", dtNen.ToString))
                        ReDim Preserve dtNendo(i)
                    End If

                    ' Item values are dtNen.ToString, so the Substring(0, 10) matching below and
                    ' the Substring(0, 4) reads elsewhere rely on the server culture formatting
                    ' dates as yyyy/MM/dd first.
                    dlNen.Items.Add(New ListItem(cm.GetWareki(dtNen) + " 年", dtNen.ToString))
                    ReDim Preserve dtNendo(i)
                    dtNendo(i) = dtNen
                    dtNen = dtNen.AddYears(-1)
                Next


                For lix As Integer = 0 To dlNendo.Items.Count - 1
                    ' Selects the fiscal year whose date text equals the cookie's field 4. With no
                    ' match, the list default stays.
                    If dlNendo.Items(lix).Value.Substring(0, 10) = stnendo Then
                        dlNendo.SelectedIndex = lix
                        Exit For
                    End If

                Next

                For lix As Integer = 0 To dlNen.Items.Count - 1
                    If dlNen.Items(lix).Value.Substring(0, 10) = stnenymd Then
                        dlNen.SelectedIndex = lix
                        Exit For
                    End If

                Next
                ' With no year in the cookie, index 1 is chosen. Index 0 is next year, so index 1
                ' is the current calendar year, for example 2025 when run in 2025.
                If dlNen.Items.Count > 0 And dlNen.SelectedIndex < 1 And stnenymd = "" Then
                    dlNen.SelectedIndex = 1
                End If

                ' With no month in the cookie, the previous month is preselected. In March, index
                ' 1 is chosen, which shows "2 月". In January, December is chosen and the year
                ' moves one entry down to last year.
                If dlTuki.SelectedIndex < 1 And stgetu = "" Then
                    Dim intm As Integer = Integer.Parse(Now.ToString("MM"))
                    If intm = 1 Then
                        dlNen.SelectedIndex = dlNen.SelectedIndex + 1
                        dlTuki.SelectedIndex = 11
                    Else
                        dlTuki.SelectedIndex = intm - 2
                    End If
                    ' January through August selects fiscal index 2 (2024 when run in 2025).
                    ' September through December selects index 1 (2025).
                    Select Case intm
                        Case 1 To 8
                            dlNendo.SelectedIndex = 2
                        Case Else
                            dlNendo.SelectedIndex = 1
                    End Select

                End If


                ' Runs after all defaults are set, so a May-or-later month in 2019 ends on the
                ' entry labelled from 2019/05/01, and an earlier month ends on the other 2019
                ' entry.
                Gengou_Sel()


                ' The first four characters of the fiscal-year value are the year string that
                ' Btn_Ctl compares against klnendo.
                Dim stNen As String = dlNendo.Items(dlNendo.SelectedIndex).Value.Substring(0, 4)
                Btn_Ctl(stNen)

                Try

                    ' Shows the prefecture name looked up by the user's prefecture number.
                    Me.lbTodoufuken.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString, "")

                    Me.dlHokensya.Items.Clear()

                    ' Users with ken or gap set to "1" can choose any insurer numbered 0 to 887
                    ' from the kokuho source. Everyone else gets only their own insurer.
                    If pm.gken = "1" Or pm.ggap = "1" Then
                        'SQL文設定
                        strsql = "Select hcd,hnm from 保険者マスタ where hcd between 0 and 887 order by hcd;"
                        'データベースをオープン
                        db.Connect("kokuho", "kokuho", "kokuho", -1)
                        'sql文の実行
                        ﾄﾞﾗｲﾊﾞ = db.ExecuteSql2(strsql, -1)
                        '検索結果がある場合
                        If ﾄﾞﾗｲﾊﾞ.HasRows Then

                            While ﾄﾞﾗｲﾊﾞ.Read
                                ' The item text is the insurer name and the value is its number as
                                ' text.
                                Me.dlHokensya.Items.Add(New ListItem(ﾄﾞﾗｲﾊﾞ("hnm"), ﾄﾞﾗｲﾊﾞ("hcd").ToString))

                            End While
                        End If
                        '終了処理
                        db.Disconnect()
                        'ドライバクローズ
                        ﾄﾞﾗｲﾊﾞ.Dispose()

                    Else
                        Me.dlHokensya.Items.Add(New ListItem(cm.Refer("保険者マスタ", "HNM", "HCD = " & pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString, ""), pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString))
                    End If
                    For ix As Integer = 0 To Me.dlHokensya.Items.Count - 1
                        ' The comparison is numeric because Val returns a number, so a cookie
                        ' value "005" matches an item valued "5".
                        If Me.dlHokensya.Items(ix).Value = Val(stHcd) Then
                            Me.dlHokensya.SelectedIndex = ix
                            Exit For
                        End If
                    Next
                    ' Guarantees a selected item so Para_Set can index the list later.
                    If Me.dlHokensya.SelectedIndex < 1 Then
                        Me.dlHokensya.SelectedIndex = 0
                    End If
                Catch ex As ThreadAbortException
                Catch ex As Exception
                    Dim stIP As String = HttpContext.Current.Request.UserHostAddress
                    Dim browser_info As String = Request.Browser.Browser + Request.Browser.Version
                    Dim msgID As String = "USERIP=" & stIP & " BROWSER=" & browser_info & " SSID=" & Session.SessionID & " USER=" & stUserId
                    cm.LogWrite(msgID & " KLMENU_Page_Load  " & ex.Source & ":" & ex.TargetSite.ToString & ":" & ex.Message)
                    JMsgBox("Page_Load", ex.Message)
                    ' Cleanup on failure. Disconnect is called only under the same condition that
                    ' opened the connection.
                    If ﾄﾞﾗｲﾊﾞ IsNot Nothing Then ﾄﾞﾗｲﾊﾞ.Dispose()
                    If pm.gken = "1" Or pm.ggap = "1" Then db.Disconnect()
                End Try

            End If

        Catch ex As ThreadAbortException
        Catch ex As NullReferenceException
            ' A null reference is logged without TargetSite, unlike the general handler below.
            Dim stIP As String = HttpContext.Current.Request.UserHostAddress
            Dim browser_info As String = Request.Browser.Browser + Request.Browser.Version
            Dim msgID As String = "USERIP=" & stIP & " BROWSER=" & browser_info & " SSID=" & Session.SessionID & " USER=" & stUserId
            cm.LogWrite(msgID & " KLMENU_Page_Load  " & ex.Source & ":" & ex.Message)
            JMsgBox("Page_Load", ex.Message)
        Catch ex As Exception
            Dim stIP As String = HttpContext.Current.Request.UserHostAddress
            Dim browser_info As String = Request.Browser.Browser + Request.Browser.Version
            Dim msgID As String = "USERIP=" & stIP & " BROWSER=" & browser_info & " SSID=" & Session.SessionID & " USER=" & stUserId
            cm.LogWrite(msgID & " KLMENU_Page_Load  " & ex.Source & ":" & ex.TargetSite.ToString & ":" & ex.Message)
            JMsgBox("Page_Load", ex.Message)

        End Try
    End Sub


    ''' <summary>
    ''' パラメータセット
    ''' </summary>
    ''' <remarks>権ごとにこのロジックを使用する</remarks>
    Private Function Para_Set() As String

        pm.guserid = stUserId
        ' Rebuilds the parameters from what is currently selected, so a redirect carries the
        ' user's latest insurer, year and month rather than the cookie they arrived with.
        pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = Integer.Parse(dlHokensya.Items(dlHokensya.SelectedIndex).Value)
        pm.gﾈﾝﾄﾞ = DateTime.Parse(dlNendo.Items(dlNendo.SelectedIndex).Value)
        ' The year comes from dlNen and the month from dlTuki. For "2024/01/01 ..." and month "5"
        ' this gives "2024/5/01".
        pm.gﾈﾝｹﾞﾂ = dlNen.Items(dlNen.SelectedIndex).Value.Substring(0, 4) & "/" & dlTuki.Items(dlTuki.SelectedIndex).Value & "/01"
        pm.gdiv = 0
        pm.gmenu = ""
        ' These kluser fields are read again here rather than reused, and opt1, opt2, klgetu and
        ' opt3 are read only here.
        pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = cm.Refer("kluser", "tcd", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")
        pm.gken = cm.Refer("kluser", "ken", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")
        pm.ggap = cm.Refer("kluser", "gap", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")
        pm.gopt1 = cm.Refer("kluser", "opt1", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")
        pm.gopt2 = cm.Refer("kluser", "opt2", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")
        pm.gkis = cm.Refer("kluser", "klgetu", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")
        pm.gopt3 = cm.Refer("kluser", "opt3", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")
        Dim hcd As String = cm.Refer("kluser", "hcd", "id = '" & Replace(stUserId, "'", "''") & "'", "klkyo")

        ' The signed string keeps Page_Load's positions 0, 2, 3 and 4. Position 8 is the user's
        ' own insurer from kluser, which can differ from the selected insurer at position 2.
        Return ClsCommon2.引数署名(pm.guserid & "," & pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & "," & pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & "," & pm.gﾈﾝｹﾞﾂ & "," & pm.gﾈﾝﾄﾞ & "," & pm.gdiv & "," & pm.gken & "," & pm.ggap & "," & hcd & "," & pm.gopt1 & "," & pm.gopt2 & "," & pm.gkis & "," & pm.gopt3)
    End Function

    ''' <summary>
    ''' メニューボタン制御
    ''' </summary>
    Private Sub Btn_Ctl(ByVal pNendo As String)
        Dim ﾄﾞﾗｲﾊﾞ_ As Odbc.OdbcDataReader = Nothing
        Dim ﾄﾞﾗｲﾊﾞ As Odbc.OdbcDataReader = Nothing
        Dim strsql As String = ""
        Dim strsql_ As String = ""

        Dim db As New OdbcDbIf

        ' Reads the user's row and the single klnendo row with recseq 1. Each button needs a flag
        ' in the first and a year in the second, under the same column name.
        strsql = "select * from kluser  where id = '" & Replace(stUserId, "'", "''") & "';"
        strsql_ = "select * from klnendo where recseq = 1;"
        Try
            ''------------------------------------------------------------
            ''データベースをオープン
            db.Connect("klkyo", "kokuho", "kokuho", -1)
            'sql文の実行
            ﾄﾞﾗｲﾊﾞ_ = db.ExecuteSql2(strsql, -1)

            ' If either row is missing, a message is shown and the method returns without changing
            ' any button, so they keep their previous state.
            If ﾄﾞﾗｲﾊﾞ_.HasRows Then ' データが取得できた場合
                ﾄﾞﾗｲﾊﾞ_.Read()
            Else
                JMsgBox("Btn_Ctl", "ユーザテーブルが読み込めません。")
                db.Disconnect()
                ﾄﾞﾗｲﾊﾞ_.Dispose()
                Exit Sub
            End If

            'sql文の実行
            ﾄﾞﾗｲﾊﾞ = db.ExecuteSql2(strsql_, -1)

            If ﾄﾞﾗｲﾊﾞ.HasRows Then ' データが取得できた場合
                ﾄﾞﾗｲﾊﾞ.Read()
            Else
                JMsgBox("Btn_Ctl", "年度テーブルが読み込めません。")
                db.Disconnect()
                ﾄﾞﾗｲﾊﾞ_.Dispose()
                ﾄﾞﾗｲﾊﾞ.Dispose()
                Exit Sub
            End If

            '給付か
            If (ﾄﾞﾗｲﾊﾞ_("KLGETU") = "1" Or ﾄﾞﾗｲﾊﾞ_("KLGETU") = "2") And ﾄﾞﾗｲﾊﾞ("KLGETU") >= pNendo Then
                Me.btnGetu.Enabled = True
            Else
                Me.btnGetu.Enabled = False
            End If

            If ﾄﾞﾗｲﾊﾞ_("KLNEN") = "1" And ﾄﾞﾗｲﾊﾞ("KLNEN") >= pNendo Then
                Me.btnNen.Enabled = True
            Else
                Me.btnNen.Enabled = False
            End If

            If ﾄﾞﾗｲﾊﾞ_("KLHEN") = "1" And ﾄﾞﾗｲﾊﾞ("KLHEN") >= pNendo Then
                Me.btnHen.Enabled = True
            Else
                Me.btnHen.Enabled = False
            End If


            If ﾄﾞﾗｲﾊﾞ_("KLJIS") = "1" And ﾄﾞﾗｲﾊﾞ("KLJIS") >= pNendo Then
                Me.btnJis.Enabled = True
            Else
                Me.btnJis.Enabled = False
            End If


            '総括ができる年度を追加
            If ﾄﾞﾗｲﾊﾞ_("ALLANEX") = "1" And ﾄﾞﾗｲﾊﾞ("ALLANEX") >= pNendo And pNendo >= "2017" Then
                Me.btnJit.Enabled = True
            Else
                Me.btnJit.Enabled = False
            End If

            If ﾄﾞﾗｲﾊﾞ_("KLBET2") = "1" And ﾄﾞﾗｲﾊﾞ("KLBET2") >= pNendo Then
                Me.btnBt2.Enabled = True
            Else
                Me.btnBt2.Enabled = False
            End If

            ' btnKof is always disabled here, and btnRyo is too further down.
            btnKof.Enabled = False

            If ﾄﾞﾗｲﾊﾞ_("CHKIBAN") = "1" And ﾄﾞﾗｲﾊﾞ("CHKIBAN") >= pNendo Then
                Me.btnKiban.Enabled = True
            Else
                Me.btnKiban.Enabled = False
            End If

            If ﾄﾞﾗｲﾊﾞ_("ELNORIX") = "1" And ﾄﾞﾗｲﾊﾞ("ELNORIX") >= pNendo And pNendo >= "2022" Then
                Me.btnMishu.Enabled = True
            Else
                Me.btnMishu.Enabled = False
            End If

            If ﾄﾞﾗｲﾊﾞ_("TELVENIA") = "1" And ﾄﾞﾗｲﾊﾞ("TELVENIA") >= pNendo And pNendo >= "2024" Then
                Me.btnSanzen.Enabled = True
            Else
                Me.btnSanzen.Enabled = False
            End If

            If ﾄﾞﾗｲﾊﾞ_("CHJIGYO") = "1" And ﾄﾞﾗｲﾊﾞ("CHJIGYO") >= pNendo Then
                Me.btnJigyo.Enabled = True
            Else
                Me.btnJigyo.Enabled = False
            End If
            If ﾄﾞﾗｲﾊﾞ_("CHHEN") = "1" And ﾄﾞﾗｲﾊﾞ("CHHEN") >= pNendo Then
                Me.btnHenk.Enabled = True
            Else
                Me.btnHenk.Enabled = False
            End If

            ' TITAN is a value rather than a "1" flag. Any value other than "0" or empty enables
            ' the button.
            If ﾄﾞﾗｲﾊﾞ_("TITAN") <> "0" And ﾄﾞﾗｲﾊﾞ_("TITAN") <> "" And ﾄﾞﾗｲﾊﾞ("TITAN") >= pNendo Then
                Me.btnTan.Enabled = True
            Else
                Me.btnTan.Enabled = False
            End If


            ' GYOMU "1" enables both business buttons, while "2" enables only btnGyomu.
            If (ﾄﾞﾗｲﾊﾞ_("GYOMU") = "1" Or ﾄﾞﾗｲﾊﾞ_("GYOMU") = "2") And ﾄﾞﾗｲﾊﾞ("GYOMU") >= pNendo Then
                Me.btnGyomu.Enabled = True
            Else
                Me.btnGyomu.Enabled = False
            End If

            If ﾄﾞﾗｲﾊﾞ_("GYOMU") = "1" And ﾄﾞﾗｲﾊﾞ("GYOMU") >= pNendo Then
                Me.btnGyomu2.Enabled = True
            Else
                Me.btnGyomu2.Enabled = False
            End If

            ' KLGETU "2" is the only value that enables btnKis. Otherwise it and its label are
            ' hidden. Later calls set only Enabled and never set Visible back to True.
            If ﾄﾞﾗｲﾊﾞ_("KLGETU") = "2" And ﾄﾞﾗｲﾊﾞ("KLGETU") >= pNendo Then
                Me.btnKis.Enabled = True
            Else
                Me.btnKis.Enabled = False
                Me.btnKis.Visible = False
                Me.lbKis.Visible = False
            End If

            btnRyo.Enabled = False
            ' Only users with KEN "1" see btnNou at all. For them it is enabled from 2018 up to
            ' the klnendo year.
            If ﾄﾞﾗｲﾊﾞ_("KEN") = "1" Then
                If ﾄﾞﾗｲﾊﾞ_("NOFU") = "1" And ﾄﾞﾗｲﾊﾞ("NOFU") >= pNendo And pNendo >= "2018" Then
                    Me.btnNou.Enabled = True
                Else
                    Me.btnNou.Enabled = False
                End If
            Else
                Me.btnNou.Visible = False
                Me.lbNou.Visible = False
            End If

            ' The manual button is shown only for prefecture number 1.
            If ﾄﾞﾗｲﾊﾞ_("TCD") = 1 Then
                Me.btnMani.Visible = True
                Me.lbMani.Visible = True
            Else
                Me.btnMani.Visible = False
                Me.lbMani.Visible = False
            End If

            'データベースをクローズ
            db.Disconnect()
            'ドライバクローズ
            ﾄﾞﾗｲﾊﾞ_.Dispose()
            ﾄﾞﾗｲﾊﾞ.Dispose()
        Catch ex As Exception
            Dim stIP As String = HttpContext.Current.Request.UserHostAddress
            Dim browser_info As String = Request.Browser.Browser + Request.Browser.Version
            Dim msgID As String = "USERIP=" & stIP & " BROWSER=" & browser_info & " SSID=" & Session.SessionID & " USER=" & stUserId
            cm.LogWrite(msgID & " Btn_Ctl  " & ex.Source & ":" & ex.TargetSite.ToString & ":" & ex.Message)
            JMsgBox("Btn_Ctl", ex.Message)
            ' The readers are disposed only if they were created, and Disconnect is always
            ' attempted.
            If ﾄﾞﾗｲﾊﾞ_ IsNot Nothing Then ﾄﾞﾗｲﾊﾞ_.Dispose()
            If ﾄﾞﾗｲﾊﾞ IsNot Nothing Then ﾄﾞﾗｲﾊﾞ.Dispose()
            db.Disconnect()
        End Try


    End Sub


    ''' <summary>
    ''' 年度選択処理
    ''' </summary>
    Private Sub dlNendo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles dlNendo.SelectedIndexChanged
        ' Changing the fiscal year re-evaluates every button for the new year.
        Dim stNen As String = dlNendo.Items(dlNendo.SelectedIndex).Value.Substring(0, 4)
        Btn_Ctl(stNen)
    End Sub

    ''' <summary>
    ''' 給付
    ''' </summary>
    Protected Sub btnGetu_Click(sender As Object, e As ImageClickEventArgs) Handles btnGetu.Click

    End Sub

    ''' <summary>
    ''' 年報
    ''' </summary>
    Protected Sub btnNen_Click(sender As Object, e As ImageClickEventArgs) Handles btnNen.Click

    End Sub
    ''' <summary>
    ''' 集計
    ''' </summary>
    Protected Sub btnHen_Click(sender As Object, e As ImageClickEventArgs) Handles btnHen.Click

    End Sub
    ''' <summary>
    ''' 時系列
    ''' </summary>
    Protected Sub btnJis_Click(sender As Object, e As ImageClickEventArgs) Handles btnJis.Click

    End Sub
    ''' <summary>
    ''' 縦覧
    ''' </summary>
    Private Sub btnBt2_Click(sender As Object, e As ImageClickEventArgs) Handles btnBt2.Click
    End Sub

    ''' <summary>
    ''' 総括
    ''' </summary>
    Private Sub btnJit_Click(sender As Object, e As ImageClickEventArgs) Handles btnJit.Click
        ' The fiscal year is part of the target path, so each year has its own application, for
        ' example "/ALLANEX2024/JCMENU2.aspx".
        Dim stNendo As String = dlNendo.Items(dlNendo.SelectedIndex).Value.Substring(0, 4)
        ' The cookie must be written before redirecting because the target page reads its
        ' parameters from it. It lasts one day.
        Response.Cookies("klparam").Value = Para_Set()
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        Response.Redirect("/ALLANEX" & stNendo & "/JCMENU2.aspx", False)

    End Sub

    ''' <summary>
    ''' 撮影記録
    ''' </summary>
    Protected Sub btnKis_Click(sender As Object, e As ImageClickEventArgs) Handles btnKis.Click
    End Sub

    ''' <summary>
    ''' 業務関連。
    ''' </summary>
    Protected Sub btnGyomu_Click(sender As Object, e As ImageClickEventArgs) Handles btnGyomu.Click

    End Sub
    ''' <summary>
    ''' 単価マスタボタンクリックイベント
    ''' </summary>
    Protected Sub btnTan_Click(sender As Object, e As ImageClickEventArgs) Handles btnTan.Click

    End Sub

    ''' <summary>
    ''' 療養費連結用
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub btnKiban_Click(sender As Object, e As ImageClickEventArgs) Handles btnKiban.Click
        ' Para_Set runs before the gken test because it reloads pm.gken. Users with ken "1" get
        ' the menu3 page and others get menu1.
        Dim stNendo As String = dlNendo.Items(dlNendo.SelectedIndex).Value.Substring(0, 4)
        Response.Cookies("klparam").Value = Para_Set()
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        If pm.gken = "1" Then
            Response.Redirect("/LANRITRA" & stNendo & "/基menu3.aspx", False)
        Else
            Response.Redirect("/LANRITRA" & stNendo & "/基menu1.aspx", False)
        End If
    End Sub

    ''' <summary>
    ''' 未収一覧
    ''' </summary>
    Protected Sub btnMishu_Click(sender As Object, e As ImageClickEventArgs) Handles btnMishu.Click
        ' Same pattern as btnKiban: cookie first, then the menu3 or menu1 page chosen by gken
        ' under the year-specific path.
        Dim stNendo As String = dlNendo.Items(dlNendo.SelectedIndex).Value.Substring(0, 4)
        Response.Cookies("klparam").Value = Para_Set()
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        If pm.gken = "1" Then
            Response.Redirect("/ELNORIX" & stNendo & "/未menu3.aspx", False)
        Else
            Response.Redirect("/ELNORIX" & stNendo & "/未menu1.aspx", False)
        End If
    End Sub
    ''' <summary>
    ''' 三全総一覧
    ''' </summary>
    Protected Sub btnSanzen_Click(sender As Object, e As ImageClickEventArgs) Handles btnSanzen.Click
        ' Same cookie-then-redirect pattern. The button is enabled only from 2024 by Btn_Ctl.
        Dim stNendo As String = dlNendo.Items(dlNendo.SelectedIndex).Value.Substring(0, 4)
        Response.Cookies("klparam").Value = Para_Set()
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        If pm.gken = "1" Then
            Response.Redirect("/TELVENIA" & stNendo & "/産menu3.aspx", False)
        Else
            Response.Redirect("/TELVENIA" & stNendo & "/産menu1.aspx", False)
        End If
    End Sub
    ''' <summary>
    ''' 点検事業
    ''' </summary>
    Private Sub btnJigyo_Click(sender As Object, e As ImageClickEventArgs) Handles btnJigyo.Click

    End Sub

    ''' <summary>
    ''' 変更申請/届出
    ''' </summary>
    Private Sub btnHenk_Click(sender As Object, e As ImageClickEventArgs) Handles btnHenk.Click

    End Sub

    ''' <summary>
    ''' 業務関連2。
    ''' </summary>
    Protected Sub btnGyomu2_Click(sender As Object, e As ImageClickEventArgs) Handles btnGyomu2.Click


    End Sub

    ''' <summary>
    ''' 縦覧
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNou_Click(sender As Object, e As ImageClickEventArgs) Handles btnNou.Click

    End Sub
    ''' <summary>
    ''' 療養費支給申請書
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub btnHojyo_Click(sender As Object, e As ImageClickEventArgs) Handles btnHojyo.Click
        ' Redirects to the year-specific page without any gken distinction.
        Dim stNendo As String = dlNendo.Items(dlNendo.SelectedIndex).Value.Substring(0, 4)
        Response.Cookies("klparam").Value = Para_Set()
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        Response.Redirect("/GALDATEC" & stNendo & "/補助MENU.aspx", False)
    End Sub

    ''' <summary>
    ''' 点検マニュアル
    ''' </summary>
    Protected Sub btnMani_Click(sender As Object, e As ImageClickEventArgs) Handles btnMani.Click
    End Sub

    ''' <summary>
    ''' ヘルプフォーラム
    ''' </summary>
    Protected Sub btnHlp_Click(sender As Object, e As ImageClickEventArgs) Handles btnHlp.Click

    End Sub

    ''' <summary>
    ''' 終了
    ''' </summary>
    Protected Sub btnEnd_Click(sender As Object, e As ImageClickEventArgs) Handles btnEnd.Click
        ' Passing False lets the request finish normally instead of aborting the thread.
        Response.Redirect("Login.aspx", False)

    End Sub


    ''' <summary>
    ''' ウィンドウを開く
    ''' </summary>
    ''' <param name="pName">URL</param>
    ''' <remarks></remarks>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")

        'ポップアップ画面の作成
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "", "window.open('" & pName & "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)

    End Sub


    ''' <summary>
    ''' メッセージボックスを表示する
    ''' </summary>
    ''' <param name="msg">メッセージ内容</param>
    Private Function JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String) As Boolean
        ' The script is written straight into the response ahead of the page markup. Only pMsg2 is
        ' JavaScript-encoded, so pMsg1 must not contain quotes or line breaks. The result is
        ' always False.
        Dim StrMsg As String = "<script language=javascript>"

        'メッセージボックス
        StrMsg = StrMsg + "alert('" + pMsg1 + "\n" + HttpUtility.JavaScriptStringEncode(pMsg2) + "');"
        StrMsg = StrMsg + "</script>"
        Response.Write(StrMsg)
        Return False
    End Function

    ''' <summary>
    ''' 年月号、3/31以前は平成にする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Gengou_Sel()

        ' Only the two 2019 entries need adjusting. For May or later, an entry whose label
        ' contains 平成 is swapped for the one above it. For January through April, an entry whose
        ' label contains 令和 is swapped for the one below it. Both entries have the same value, so
        ' only the label shown changes.
        If dlNen.Items(dlNen.SelectedIndex).Value.Substring(0, 4) = "2019" Then

            If dlTuki.Items(dlTuki.SelectedIndex).Value > 4 Then
                If dlNen.Items(dlNen.SelectedIndex).Text.IndexOf("平成") >= 0 Then
                    dlNen.SelectedIndex = dlNen.SelectedIndex - 1
                End If
            Else
                If dlNen.Items(dlNen.SelectedIndex).Text.IndexOf("令和") >= 0 Then
                    dlNen.SelectedIndex = dlNen.SelectedIndex + 1
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Changing the month can cross the May 2019 boundary, so the year entry is corrected again.
    ''' </summary>
    Private Sub dlTuki_TextChanged(sender As Object, e As EventArgs) Handles dlTuki.TextChanged
        Gengou_Sel()
    End Sub

    ''' <summary>
    ''' Picking a year re-applies the 2019 label rule for the current month.
    ''' </summary>
    Private Sub dlNen_TextChanged(sender As Object, e As EventArgs) Handles dlNen.TextChanged
        Gengou_Sel()

    End Sub


End Class
