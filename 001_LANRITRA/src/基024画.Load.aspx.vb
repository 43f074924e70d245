Partial Public Class 基024画

    ''' <summary>
    ''' 画面の読込・表示・更新・チェック（基023画 と同じ流れ、表は 様式24H0、チェックは ClsCheck.基024CHK1～3）。
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ctl As Object
        Dim ctl2 As Object
        ' A missing session parameter means the session has expired, so the user is sent to the
        ' login page in timeout mode. Response.Redirect with only a URL ends the response, so the
        ' copying below runs only when a parameter exists.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' pm is a page-level field, not a local. Data_Check later changes pm.gskbn1 and stores
            ' this same structure back into the session.
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        ' The session values are copied into page-level fields so the other methods read them
        ' instead of the session. Data_Check hands five of them (prefecture number, insurer
        ' number, month, year, gdiv) to ClsCheck.
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        ' The key joins five padded parts with no separators. For example, a year date in 2024,
        ' month June 2024, prefecture 13, insurer 5 and gdiv 1 give "2024" & "202406" & "13" &
        ' "005" & "01" = "20242024061300501". The "d2"/"d3" formats need integer fields, and
        ' "yyyy" needs Date fields.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        ' gupdchk is reloaded from the session on every request. Data_Update writes its elements 0
        ' and 1, so an array with at least two elements must be present before an update runs.
        If Session("UpdChk") IsNot Nothing Then
            gupdchk = CType(Session("UpdChk"), String())
        End If
        '
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When gLock is 1 the screen is view-only. Register and check are hidden, and the back
            ' button loses its unsaved-data confirm.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            '計算項目は入力不可（Gamen_Set が入力フラグで他の項目も閉じる）
            NENDO.Visible = False
            ' These are calculated totals. ASP.NET ignores posted changes to a ReadOnly TextBox,
            ' so any client-side edit of these boxes is dropped on postback.
            H016.ReadOnly = True
            H016A.ReadOnly = True
            H016B.ReadOnly = True
            H020.ReadOnly = True
            H040.ReadOnly = True
            H022.ReadOnly = True
            H026.ReadOnly = True
            H026A.ReadOnly = True
            H026B.ReadOnly = True
            H030.ReadOnly = True
            H050.ReadOnly = True
            H093.ReadOnly = True
            H096.ReadOnly = True
            H099.ReadOnly = True
            H100.ReadOnly = True
            H113.ReadOnly = True
            H116.ReadOnly = True
            H119.ReadOnly = True
            H120.ReadOnly = True
            転記フラグ.ReadOnly = True
            入力フラグ.ReadOnly = True
            入力フラグ２.ReadOnly = True
            入力フラグ３.ReadOnly = True
            転記フラグ.Visible = False
            入力フラグ.Visible = False
            入力フラグ２.Visible = False
            入力フラグ３.Visible = False

            ' Selecting the whole value on focus lets typing replace it rather than insert into
            ' it. The read-only calculated boxes get the handler too.
            H011.Attributes.Add("onfocus", "this.select();")
            H012.Attributes.Add("onfocus", "this.select();")
            H013.Attributes.Add("onfocus", "this.select();")
            H014.Attributes.Add("onfocus", "this.select();")
            H015.Attributes.Add("onfocus", "this.select();")
            H016.Attributes.Add("onfocus", "this.select();")
            H013A.Attributes.Add("onfocus", "this.select();")
            H014A.Attributes.Add("onfocus", "this.select();")
            H015A.Attributes.Add("onfocus", "this.select();")
            H016A.Attributes.Add("onfocus", "this.select();")
            H013B.Attributes.Add("onfocus", "this.select();")
            H014B.Attributes.Add("onfocus", "this.select();")
            H015B.Attributes.Add("onfocus", "this.select();")
            H016B.Attributes.Add("onfocus", "this.select();")
            H017.Attributes.Add("onfocus", "this.select();")
            H018.Attributes.Add("onfocus", "this.select();")
            H019.Attributes.Add("onfocus", "this.select();")
            H020.Attributes.Add("onfocus", "this.select();")
            H037.Attributes.Add("onfocus", "this.select();")
            H038.Attributes.Add("onfocus", "this.select();")
            H039.Attributes.Add("onfocus", "this.select();")
            H040.Attributes.Add("onfocus", "this.select();")
            H022.Attributes.Add("onfocus", "this.select();")
            H023.Attributes.Add("onfocus", "this.select();")
            H024.Attributes.Add("onfocus", "this.select();")
            H025.Attributes.Add("onfocus", "this.select();")
            H026.Attributes.Add("onfocus", "this.select();")
            H023A.Attributes.Add("onfocus", "this.select();")
            H024A.Attributes.Add("onfocus", "this.select();")
            H025A.Attributes.Add("onfocus", "this.select();")
            H026A.Attributes.Add("onfocus", "this.select();")
            H023B.Attributes.Add("onfocus", "this.select();")
            H024B.Attributes.Add("onfocus", "this.select();")
            H025B.Attributes.Add("onfocus", "this.select();")
            H026B.Attributes.Add("onfocus", "this.select();")
            H027.Attributes.Add("onfocus", "this.select();")
            H028.Attributes.Add("onfocus", "this.select();")
            H029.Attributes.Add("onfocus", "this.select();")
            H030.Attributes.Add("onfocus", "this.select();")
            H047.Attributes.Add("onfocus", "this.select();")
            H048.Attributes.Add("onfocus", "this.select();")
            H049.Attributes.Add("onfocus", "this.select();")
            H050.Attributes.Add("onfocus", "this.select();")
            H041.Attributes.Add("onfocus", "this.select();")
            H056.Attributes.Add("onfocus", "this.select();")
            H056A.Attributes.Add("onfocus", "this.select();")
            H057.Attributes.Add("onfocus", "this.select();")
            H058.Attributes.Add("onfocus", "this.select();")
            H059.Attributes.Add("onfocus", "this.select();")
            H060.Attributes.Add("onfocus", "this.select();")
            H071.Attributes.Add("onfocus", "this.select();")
            H078.Attributes.Add("onfocus", "this.select();")
            H079.Attributes.Add("onfocus", "this.select();")
            H080.Attributes.Add("onfocus", "this.select();")
            H071A.Attributes.Add("onfocus", "this.select();")
            H078A.Attributes.Add("onfocus", "this.select();")
            H079A.Attributes.Add("onfocus", "this.select();")
            H080A.Attributes.Add("onfocus", "this.select();")
            H081.Attributes.Add("onfocus", "this.select();")
            H088.Attributes.Add("onfocus", "this.select();")
            H089.Attributes.Add("onfocus", "this.select();")
            H090.Attributes.Add("onfocus", "this.select();")
            H081A.Attributes.Add("onfocus", "this.select();")
            H088A.Attributes.Add("onfocus", "this.select();")
            H089A.Attributes.Add("onfocus", "this.select();")
            H090A.Attributes.Add("onfocus", "this.select();")
            H081B.Attributes.Add("onfocus", "this.select();")
            H088B.Attributes.Add("onfocus", "this.select();")
            H089B.Attributes.Add("onfocus", "this.select();")
            H090B.Attributes.Add("onfocus", "this.select();")
            H091.Attributes.Add("onfocus", "this.select();")
            H091A.Attributes.Add("onfocus", "this.select();")
            H092.Attributes.Add("onfocus", "this.select();")
            H092A.Attributes.Add("onfocus", "this.select();")
            H092B.Attributes.Add("onfocus", "this.select();")
            H093.Attributes.Add("onfocus", "this.select();")
            H094.Attributes.Add("onfocus", "this.select();")
            H094A.Attributes.Add("onfocus", "this.select();")
            H095.Attributes.Add("onfocus", "this.select();")
            H095A.Attributes.Add("onfocus", "this.select();")
            H095B.Attributes.Add("onfocus", "this.select();")
            H096.Attributes.Add("onfocus", "this.select();")
            H097.Attributes.Add("onfocus", "this.select();")
            H097A.Attributes.Add("onfocus", "this.select();")
            H098.Attributes.Add("onfocus", "this.select();")
            H098A.Attributes.Add("onfocus", "this.select();")
            H098B.Attributes.Add("onfocus", "this.select();")
            H099.Attributes.Add("onfocus", "this.select();")
            H100.Attributes.Add("onfocus", "this.select();")
            H111.Attributes.Add("onfocus", "this.select();")
            H111A.Attributes.Add("onfocus", "this.select();")
            H112.Attributes.Add("onfocus", "this.select();")
            H112A.Attributes.Add("onfocus", "this.select();")
            H112B.Attributes.Add("onfocus", "this.select();")
            H113.Attributes.Add("onfocus", "this.select();")
            H114.Attributes.Add("onfocus", "this.select();")
            H114A.Attributes.Add("onfocus", "this.select();")
            H115.Attributes.Add("onfocus", "this.select();")
            H115A.Attributes.Add("onfocus", "this.select();")
            H115B.Attributes.Add("onfocus", "this.select();")
            H116.Attributes.Add("onfocus", "this.select();")
            H117.Attributes.Add("onfocus", "this.select();")
            H117A.Attributes.Add("onfocus", "this.select();")
            H118.Attributes.Add("onfocus", "this.select();")
            H118A.Attributes.Add("onfocus", "this.select();")
            H118B.Attributes.Add("onfocus", "this.select();")
            H119.Attributes.Add("onfocus", "this.select();")
            H120.Attributes.Add("onfocus", "this.select();")

            ' NENDO is hidden but keeps the year date as yyyy/MM/dd. The heading shows the same
            ' date through cm.GetWareki, fed as yyyyMMdd.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表（子ども・子育て支援金分）"
            ' The codes are zero-padded, e.g. insurer 5 becomes "005". They are put unquoted into
            ' the Refer conditions, giving text such as "HCD = 005".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
            ' Data_Set runs before the focus search. Gamen_Set therefore has already closed fields
            ' by the input flags when the loop looks for an open TextBox.
            Call Data_Set()
            ' Only two levels are searched: the page's direct children and their children. Exit
            ' For leaves just the inner loop, and the outer loop goes on. A later container with
            ' an open box calls Focus again, and the last Focus call decides which box gets focus.
            For Each ctl2 In Page.Controls
                For Each ctl In ctl2.Controls
                    ' The full type name is compared as a string, so a class derived from TextBox
                    ' does not match. ReadOnly and Focus are called late-bound on Object.
                    If ctl.GetType().ToString() = "System.Web.UI.WebControls.TextBox" Then
                        If ctl.Visible = True And ctl.ReadOnly = False Then
                            ctl.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' This overload opens and closes its own connection, reads at most one row and lets Gamen_Set
    ''' fill the screen. When no row exists, the controls keep their defaults and the result is
    ''' still True. Errors are shown with JMsgBox and give False; nothing is rethrown.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim Rd As System.Data.Odbc.OdbcDataReader = Nothing
        Dim StrSql As String = ""
        Dim db As New OdbcDbIf
        Dim ret As Boolean = False
        StrSql = Sql_Select_Set()
        Try
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            ' Only the first row returned by Sql_Select_Set is used. Any further rows are ignored.
            Rd = db.ExecuteSql2(StrSql, -1)
            If Rd.HasRows Then
                Rd.Read()
                Call Gamen_Set(Rd)
            End If
            db.Disconnect()
            Rd.Dispose()

            ret = True
        Catch expt As Exception
            ' Rd is still Nothing if ExecuteSql2 threw, hence the check before Dispose.
            If Rd IsNot Nothing Then Rd.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", expt.Message)
        End Try
        ' True means the read finished without an exception, not that a row was found.
        Return ret
    End Function

    ''' <summary>
    ''' This overload runs the same select on a connection the caller already holds. It neither
    ''' connects nor disconnects. On failure it writes a log line and rethrows, so the caller
    ''' decides how to end its work.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim Rd As System.Data.Odbc.OdbcDataReader = Nothing
        Dim StrSql As String = ""
        Dim ret As Boolean = False
        Dim strProcName As String
        ' The reflected method name goes into the log line, so the log shows "Data_Set".
        strProcName = System.Reflection.MethodBase.GetCurrentMethod().Name
        StrSql = Sql_Select_Set()
        Try
            Rd = db.ExecuteSql2(StrSql, -1)
            If Rd.HasRows Then
                Rd.Read()
                Call Gamen_Set(Rd)
            End If
            Rd.Dispose()

            ret = True
        Catch expt As Exception
            ' Seven values go into cm.ErrorLogMessageFormat in this order: client address, browser
            ' name plus version, user id, screen name, method name, exception source, and message.
            Dim ipaddress As String = System.Web.HttpContext.Current.Request.UserHostAddress()
            Dim userbrowser As String = Request.Browser.Browser + Request.Browser.Version
            Dim logmessage As String = String.Format(cm.ErrorLogMessageFormat, ipaddress, userbrowser, guserid, "基024画", strProcName, expt.Source, expt.Message)
            cm.LogWrite(logmessage)
            Throw expt
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' This runs the update on the caller's connection as an exclusive-control check. A new time
    ''' stamp goes into gupdchk(0) before the update. If the update touches no rows, it is treated
    ''' as another user having changed the data first. The stamp is copied to gupdchk(1) and saved
    ''' in the session only after success.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim StrSql1 As String = ""
        Dim ret As Boolean = False
        Dim updtime As Date
        Dim strProcName As String
        strProcName = System.Reflection.MethodBase.GetCurrentMethod().Name
        '排他エラー
        updtime = DateTime.Now()
        ' "yyyy/MM/dd HH:mm:ss" is 19 characters, and the millisecond is appended without padding.
        ' Cutting to 20 characters keeps only its first digit. For example, 12:34:56 with 345 ms
        ' gives "...12:34:56345", cut to "...12:34:563". Both 7 ms and 700 ms end in "7". The
        ' string is always at least 20 characters long, so Substring cannot fail.
        gupdchk(0) = updtime.ToString("yyyy/MM/dd HH:mm:ss") & updtime.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            StrSql1 = Sql_Update_Set_01()
            ' The number returned by ExecuteSql5 is compared with zero. Zero means no row matched,
            ' and the exception text tells the user to return to the menu.
            If db.ExecuteSql5(StrSql1, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            ' Element 1 follows element 0 only when the update took effect. The array is then put
            ' back into the session for the next request's Page_Load.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk
            ret = True
        Catch expt As Exception
            Dim ipaddress As String = System.Web.HttpContext.Current.Request.UserHostAddress()
            Dim userbrowser As String = Request.Browser.Browser + Request.Browser.Version
            Dim logmessage As String = String.Format(cm.ErrorLogMessageFormat, ipaddress, userbrowser, guserid, "基024画", strProcName, expt.Source, expt.Message)
            cm.LogWrite(logmessage)
            ' The exception is logged and passed on, and ret stays False, so the caller must
            ' handle the failure.
            Throw expt
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' This runs the three screen checks through ClsCheck. It then marks each field whose error
    ''' code is recorded with 正誤='×', focuses the first marked field in code order, and opens the
    ''' error print page. It returns True unless an exception occurs. In that case the message is
    ''' shown and the return value is False.
    ''' </summary>
    Private Function Data_Check() As Boolean
        Dim ret As Boolean = False
        ' The local cm hides the page-level cm used in Page_Load. In this method, Exist, Open and
        ' Close all refer to ClsCheck.
        Dim cm As ClsCheck = Nothing
        cm = New ClsCheck
        ' Open is outside the Try, so an exception from it reaches the caller instead of JMsgBox,
        ' and the Finally does not run.
        cm.Open()
        cm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        cm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        cm.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        cm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        cm.gdiv = gdiv
        '
        Dim focus_ctl As Web.UI.WebControls.TextBox = Nothing
        Try
            ' All marks are cleared first, so a mark from an earlier check run does not stay on
            ' after its error is gone.
            K041MK.Text = ""
            K022MK.Text = ""
            K011MK.Text = ""
            K013MK.Text = ""
            K023MK.Text = ""
            K014MK.Text = ""
            K024MK.Text = ""
            K015MK.Text = ""
            K025MK.Text = ""
            K013AMK.Text = ""
            K014AMK.Text = ""
            K015AMK.Text = ""
            K017MK.Text = ""
            K018MK.Text = ""
            K019MK.Text = ""
            K091MK.Text = ""
            K092MK.Text = ""
            K092AMK.Text = ""
            K094MK.Text = ""
            K095MK.Text = ""
            K095AMK.Text = ""
            K097MK.Text = ""
            K098MK.Text = ""
            K098AMK.Text = ""
            K013BMK.Text = ""
            K014BMK.Text = ""
            K015BMK.Text = ""
            K092BMK.Text = ""
            K095BMK.Text = ""
            K098BMK.Text = ""
            K091AMK.Text = ""
            K094AMK.Text = ""
            K097AMK.Text = ""
            focus_ctl = Nothing
            ' ERRW削, the three 基024CHK calls with argument 0, and ERR作(50) run in this order. All
            ' of them run before any Exist test below.
            cm.ERRW削()

            cm.基024CHK1(0)
            cm.基024CHK2(0)
            cm.基024CHK3(0)
            cm.ERR作(50)
            ' Each test asks cm.Exist about one error code with the condition 正誤='×'. A hit marks
            ' the label next to the field. Only the first hit sets focus_ctl. For example, if
            ' K021002 and K021023 both fail, H022 gets focus even though H011 is tested for
            ' K021023.
            If cm.Exist(1, "K021001", "CHERR", "ERRCD", "正誤='×' ") Then
                K041MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H041
                End If
            End If
            If cm.Exist(1, "K021002", "CHERR", "ERRCD", "正誤='×' ") Then
                K022MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H022
                End If
            End If
            If cm.Exist(1, "K021023", "CHERR", "ERRCD", "正誤='×' ") Then
                K011MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H011
                End If
            End If
            If cm.Exist(1, "K021025", "CHERR", "ERRCD", "正誤='×' ") Then
                K013MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H013
                End If
            End If
            If cm.Exist(1, "K021027", "CHERR", "ERRCD", "正誤='×' ") Then
                K023MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H023
                End If
            End If
            If cm.Exist(1, "K021029", "CHERR", "ERRCD", "正誤='×' ") Then
                K014MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H014
                End If
            End If
            If cm.Exist(1, "K021031", "CHERR", "ERRCD", "正誤='×' ") Then
                K024MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H024
                End If
            End If
            If cm.Exist(1, "K021033", "CHERR", "ERRCD", "正誤='×' ") Then
                K015MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H015
                End If
            End If
            If cm.Exist(1, "K021035", "CHERR", "ERRCD", "正誤='×' ") Then
                K025MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H025
                End If
            End If
            ' K021037 shares K013MK and H013 with K021025. In the same way, K021029 and K021041
            ' share K014MK, and K021033 and K021045 share K015MK. Such a mark shows "ERR" if
            ' either code fails.
            If cm.Exist(1, "K021037", "CHERR", "ERRCD", "正誤='×' ") Then
                K013MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H013
                End If
            End If
            If cm.Exist(1, "K021038", "CHERR", "ERRCD", "正誤='×' ") Then
                K013AMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H013A
                End If
            End If
            If cm.Exist(1, "K021041", "CHERR", "ERRCD", "正誤='×' ") Then
                K014MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H014
                End If
            End If
            If cm.Exist(1, "K021042", "CHERR", "ERRCD", "正誤='×' ") Then
                K014AMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H014A
                End If
            End If
            If cm.Exist(1, "K021045", "CHERR", "ERRCD", "正誤='×' ") Then
                K015MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H015
                End If
            End If
            If cm.Exist(1, "K021046", "CHERR", "ERRCD", "正誤='×' ") Then
                K015AMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H015A
                End If
            End If
            If cm.Exist(1, "K021049", "CHERR", "ERRCD", "正誤='×' ") Then
                K017MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H017
                End If
            End If
            If cm.Exist(1, "K021051", "CHERR", "ERRCD", "正誤='×' ") Then
                K018MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H018
                End If
            End If
            If cm.Exist(1, "K021053", "CHERR", "ERRCD", "正誤='×' ") Then
                K019MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H019
                End If
            End If
            If cm.Exist(1, "K021078", "CHERR", "ERRCD", "正誤='×' ") Then
                K091MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H091
                End If
            End If
            If cm.Exist(1, "K021080", "CHERR", "ERRCD", "正誤='×' ") Then
                K092MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H092
                End If
            End If
            If cm.Exist(1, "K021081", "CHERR", "ERRCD", "正誤='×' ") Then
                K092AMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H092A
                End If
            End If
            If cm.Exist(1, "K021084", "CHERR", "ERRCD", "正誤='×' ") Then
                K094MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H094
                End If
            End If
            If cm.Exist(1, "K021086", "CHERR", "ERRCD", "正誤='×' ") Then
                K095MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H095
                End If
            End If
            If cm.Exist(1, "K021087", "CHERR", "ERRCD", "正誤='×' ") Then
                K095AMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H095A
                End If
            End If
            If cm.Exist(1, "K021090", "CHERR", "ERRCD", "正誤='×' ") Then
                K097MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H097
                End If
            End If
            If cm.Exist(1, "K021092", "CHERR", "ERRCD", "正誤='×' ") Then
                K098MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H098
                End If
            End If
            If cm.Exist(1, "K021093", "CHERR", "ERRCD", "正誤='×' ") Then
                K098AMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H098A
                End If
            End If
            If cm.Exist(1, "K021102", "CHERR", "ERRCD", "正誤='×' ") Then
                K013BMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H013B
                End If
            End If
            If cm.Exist(1, "K021104", "CHERR", "ERRCD", "正誤='×' ") Then
                K014BMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H014B
                End If
            End If
            If cm.Exist(1, "K021106", "CHERR", "ERRCD", "正誤='×' ") Then
                K015BMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H015B
                End If
            End If
            If cm.Exist(1, "K021114", "CHERR", "ERRCD", "正誤='×' ") Then
                K092BMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H092B
                End If
            End If
            If cm.Exist(1, "K021116", "CHERR", "ERRCD", "正誤='×' ") Then
                K095BMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H095B
                End If
            End If
            If cm.Exist(1, "K021118", "CHERR", "ERRCD", "正誤='×' ") Then
                K098BMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H098B
                End If
            End If
            ' The last three tests use K024 codes. They mark the A variants of fields 091, 094 and
            ' 097.
            If cm.Exist(1, "K024001", "CHERR", "ERRCD", "正誤='×' ") Then
                K091AMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H091A
                End If
            End If
            If cm.Exist(1, "K024002", "CHERR", "ERRCD", "正誤='×' ") Then
                K094AMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H094A
                End If
            End If
            If cm.Exist(1, "K024003", "CHERR", "ERRCD", "正誤='×' ") Then
                K097AMK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H097A
                End If
            End If
            ' With no error found, no Focus call is made here, and the browser focus is left as it
            ' is.
            If focus_ctl IsNot Nothing Then
                focus_ctl.Focus()
            End If
            ' pm.gskbn1 is set and pm is stored back in the session before the print window is
            ' opened. The print page is opened with P=ERR1 even when no field was marked.
            pm.gskbn1 = "K"
            Session("Param") = pm
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")
            ret = True
        Catch expt As Exception
            ' An exception from the checks or marks is shown as a message and gives False. The
            ' Finally closes ClsCheck on both the success and the error path.
            JMsgBox("Data_Check", expt.Message)
        Finally
            cm.Close()
        End Try
        Return ret
    End Function

End Class
