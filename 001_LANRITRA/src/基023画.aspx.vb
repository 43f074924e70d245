''' <summary>
''' Edits one row of 様式23H0 picked by gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ and gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ from the session
''' Param_Struct, showing its columns as formatted text boxes and writing them back. On the first
''' request Page_Load makes a set of boxes read-only and loads the row through Sql_Select_Set and
''' Gamen_Set, which unlocks some boxes according to the row's flags. Registering runs Gamen_Check,
''' then one transaction of Data_Update, ClsKousin.基023更 and a reload through Data_Set(db).
''' Concurrent edits are caught by comparing the UPDCHK column with the gupdchk array kept in
''' Session("UpdChk"). The check button runs ClsCheck rules and marks failing fields.
''' </summary>
Public Class 基023画
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Values from the session Param_Struct are copied into these fields at the start of every
    ''' request, because the page object and its fields are rebuilt for each postback. Most later
    ''' methods read these fields rather than pm.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Private gchkkey As String
    ''' <summary>
    ''' Optimistic-lock slots shared with Session("UpdChk"). Slot 1 holds the UPDCHK value the row
    ''' must still have for an update to succeed. Slot 0 holds the new stamp an update writes.
    ''' 登録ボタン_Click saves slots 0 to 2 before a save and restores them if it fails. This literal is
    ''' used only until the session holds an array.
    ''' </summary>
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    ''' <summary>
    ''' Page-level helper used for lookups, logging and SQL text; inside Data_Check a local of the
    ''' same name hides it.
    ''' </summary>
    Private cm As New ClsCommon
    ''' <summary>
    ''' Replaced by the session copy in Page_Load. Data_Check changes gskbn1 on it and stores it
    ''' back, so the next request sees the change.
    ''' </summary>
    Private pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' Runs on every request: it restores the parameters and the lock array from session, and on
    ''' the first request only it builds the screen. Postbacks skip that setup, so the values the
    ''' user typed, which the controls keep themselves, are not overwritten by the database row.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ctl As Object
        Dim ctl2 As Object
        ' Without Session("Param") there is no row to show. Response.Redirect with only a URL ends
        ' the request, so the copying below never runs on an empty session.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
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
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        ' On postbacks this brings back the stamps that Gamen_Set or Data_Update stored earlier.
        ' Without it the field initializer would leave every slot as empty text.
        If Session("UpdChk") IsNot Nothing Then
            gupdchk = CType(Session("UpdChk"), String())
        End If
        '
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When gLock is 1 the page is view-only: the register and check buttons are hidden and
            ' the leave-without-saving prompt is removed. 戻るボタン_Click also checks gLock and leaves
            ' at once in that case.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            NENDO.Visible = False
            ' These boxes start read-only on every first load. This has to happen before Data_Set,
            ' because Gamen_Set then unlocks some of them (H078 to H080, H088 to H092, H094 and
            ' others) according to the row's 入力フラグ values. Doing it afterwards would lock them
            ' again.
            H016.ReadOnly = True
            H020.ReadOnly = True
            H022.ReadOnly = True
            H026.ReadOnly = True
            H030.ReadOnly = True
            H100.ReadOnly = True
            H093.ReadOnly = True
            H096.ReadOnly = True
            H099.ReadOnly = True
            H120.ReadOnly = True
            H113.ReadOnly = True
            H116.ReadOnly = True
            H119.ReadOnly = True
            H078.ReadOnly = True
            H079.ReadOnly = True
            H080.ReadOnly = True
            H088.ReadOnly = True
            H089.ReadOnly = True
            H090.ReadOnly = True
            H091.ReadOnly = True
            H092.ReadOnly = True
            H094.ReadOnly = True
            H095.ReadOnly = True
            H097.ReadOnly = True
            H098.ReadOnly = True
            H111.ReadOnly = True
            H112.ReadOnly = True
            H114.ReadOnly = True
            H115.ReadOnly = True
            H117.ReadOnly = True
            H118.ReadOnly = True
            転記フラグ.ReadOnly = True
            入力フラグ.ReadOnly = True
            入力フラグ２.ReadOnly = True
            入力フラグ３.ReadOnly = True
            転記フラグ.Visible = False
            入力フラグ.Visible = False
            入力フラグ２.Visible = False
            入力フラグ３.Visible = False

            ' Selecting the whole content on focus lets the user replace a number by typing over
            ' it. The attribute is added once, on the first request.
            H011.Attributes.Add("onfocus", "this.select();")
            H012.Attributes.Add("onfocus", "this.select();")
            H013.Attributes.Add("onfocus", "this.select();")
            H014.Attributes.Add("onfocus", "this.select();")
            H015.Attributes.Add("onfocus", "this.select();")
            H016.Attributes.Add("onfocus", "this.select();")
            H017.Attributes.Add("onfocus", "this.select();")
            H018.Attributes.Add("onfocus", "this.select();")
            H019.Attributes.Add("onfocus", "this.select();")
            H020.Attributes.Add("onfocus", "this.select();")
            H022.Attributes.Add("onfocus", "this.select();")
            H041.Attributes.Add("onfocus", "this.select();")
            H023.Attributes.Add("onfocus", "this.select();")
            H024.Attributes.Add("onfocus", "this.select();")
            H025.Attributes.Add("onfocus", "this.select();")
            H026.Attributes.Add("onfocus", "this.select();")
            H027.Attributes.Add("onfocus", "this.select();")
            H028.Attributes.Add("onfocus", "this.select();")
            H029.Attributes.Add("onfocus", "this.select();")
            H030.Attributes.Add("onfocus", "this.select();")
            H056.Attributes.Add("onfocus", "this.select();")
            H057.Attributes.Add("onfocus", "this.select();")
            H058.Attributes.Add("onfocus", "this.select();")
            H059.Attributes.Add("onfocus", "this.select();")
            H060.Attributes.Add("onfocus", "this.select();")
            H071.Attributes.Add("onfocus", "this.select();")
            H078.Attributes.Add("onfocus", "this.select();")
            H079.Attributes.Add("onfocus", "this.select();")
            H080.Attributes.Add("onfocus", "this.select();")
            H081.Attributes.Add("onfocus", "this.select();")
            H088.Attributes.Add("onfocus", "this.select();")
            H089.Attributes.Add("onfocus", "this.select();")
            H090.Attributes.Add("onfocus", "this.select();")
            H091.Attributes.Add("onfocus", "this.select();")
            H092.Attributes.Add("onfocus", "this.select();")
            H094.Attributes.Add("onfocus", "this.select();")
            H095.Attributes.Add("onfocus", "this.select();")
            H097.Attributes.Add("onfocus", "this.select();")
            H098.Attributes.Add("onfocus", "this.select();")
            H100.Attributes.Add("onfocus", "this.select();")
            H093.Attributes.Add("onfocus", "this.select();")
            H096.Attributes.Add("onfocus", "this.select();")
            H099.Attributes.Add("onfocus", "this.select();")
            H111.Attributes.Add("onfocus", "this.select();")
            H112.Attributes.Add("onfocus", "this.select();")
            H114.Attributes.Add("onfocus", "this.select();")
            H115.Attributes.Add("onfocus", "this.select();")
            H117.Attributes.Add("onfocus", "this.select();")
            H118.Attributes.Add("onfocus", "this.select();")
            H120.Attributes.Add("onfocus", "this.select();")
            H113.Attributes.Add("onfocus", "this.select();")
            H116.Attributes.Add("onfocus", "this.select();")
            H119.Attributes.Add("onfocus", "this.select();")

            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' The heading joins the result of cm.GetWareki, called with gﾈﾝﾄﾞ as eight digits in
            ' yyyyMMdd form, to a fixed title suffix.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表（介護分）"
            ' Zero-padded codes: a gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ of 5 shows as "05", and a gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ of 7
            ' shows as "007".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The lookups put the padded box texts unquoted into their filters, for example "TCD =
            ' 05", so TCD and HCD must be filled first.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
            ' Fills the boxes from the database. If no row matches, the boxes keep the values from
            ' the page markup and Session("UpdChk") stays as it was.
            Call Data_Set()
            ' Puts the cursor on the first visible, editable text box found two levels down the
            ' control tree: the page, then its direct children such as the form. Exit For leaves
            ' only the inner loop, so each outer container can still make its own Focus call.
            For Each ctl2 In Page.Controls
                For Each ctl In ctl2.Controls
                    ' ctl is an Object, so the type name is compared as text. Only TextBox
                    ' controls reach the ReadOnly test, which is resolved by late binding.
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
    ''' Stand-alone load used on the first request. It opens its own connection, runs Sql_Select_Set
    ''' and passes the first row to Gamen_Set. Errors are shown through JMsgBox and give a False
    ''' result instead of being passed up.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim Rd As System.Data.Odbc.OdbcDataReader = Nothing
        Dim StrSql As String = ""
        Dim db As New OdbcDbIf
        Dim ret As Boolean = False
        StrSql = Sql_Select_Set()
        Try
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            Rd = db.ExecuteSql2(StrSql, -1)
            ' Only one row is read, since the WHERE clause names the full key. With no rows
            ' Gamen_Set is skipped and the result is still True.
            If Rd.HasRows Then
                Rd.Read()
                Call Gamen_Set(Rd)
            End If
            ' The connection is closed before the reader is disposed. The Catch path releases both
            ' as well.
            db.Disconnect()
            Rd.Dispose()

            ret = True
        Catch expt As Exception
            ' Rd is still Nothing when ExecuteSql2 itself failed, so it is checked before Dispose.
            If Rd IsNot Nothing Then Rd.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", expt.Message)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Reload used inside the transaction of 登録ボタン_Click. It reuses the caller's connection, so it
    ''' reads the row as just updated, and it refreshes gupdchk through Gamen_Set. It never connects
    ''' or disconnects. On failure it logs and rethrows so that the caller can roll back.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim Rd As System.Data.Odbc.OdbcDataReader = Nothing
        Dim StrSql As String = ""
        Dim ret As Boolean = False
        Dim strProcName As String
        ' The name of the running method, here "Data_Set", goes into the error log entry.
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
            Dim ipaddress As String = System.Web.HttpContext.Current.Request.UserHostAddress()
            Dim userbrowser As String = Request.Browser.Browser + Request.Browser.Version
            ' The log format receives, in order: client address, browser name with version, user
            ' id, page name, method name, exception source and message.
            Dim logmessage As String = String.Format(cm.ErrorLogMessageFormat, ipaddress, userbrowser, guserid, "基023画", strProcName, expt.Source, expt.Message)
            cm.LogWrite(logmessage)
            ' The rethrow is what makes 登録ボタン_Click roll back instead of committing a
            ' half-finished save.
            Throw expt
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Writes the screen to 様式23H0 under an optimistic lock. A new stamp goes into gupdchk(0), and
    ''' Sql_Update_Set_01 writes it to UPDCHK only where UPDCHK still equals gupdchk(1). On success
    ''' the new stamp becomes the expected value. It needs an open connection and transaction from
    ''' the caller.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim StrSql1 As String = ""
        Dim ret As Boolean = False
        Dim updtime As Date
        Dim strProcName As String
        strProcName = System.Reflection.MethodBase.GetCurrentMethod().Name
        '排他エラー
        updtime = DateTime.Now()
        ' Stamp example: "yyyy/MM/dd HH:mm:ss" gives 19 characters. Adding 123 ms makes 22, which
        ' is cut to 20 and keeps only "1". With 7 ms the text is already 20 long and keeps "7".
        ' "/" and ":" stand for the culture's separators, so the length 20 assumes one-character
        ' separators. Millisecond adds at least one digit, so Substring always has 20 characters
        ' to take.
        gupdchk(0) = updtime.ToString("yyyy/MM/dd HH:mm:ss") & updtime.Millisecond
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            StrSql1 = Sql_Update_Set_01()
            ' A result of 0 is taken to mean that the row no longer carries the UPDCHK value read
            ' earlier, which the WHERE clause requires. The save then stops with a message that
            ' another user has processed the data.
            If db.ExecuteSql5(StrSql1, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If
            ' After a successful update the row holds the stamp just written. That stamp becomes
            ' the expected value for any further save from this page and is kept in session.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk
            ret = True
        Catch expt As Exception
            Dim ipaddress As String = System.Web.HttpContext.Current.Request.UserHostAddress()
            Dim userbrowser As String = Request.Browser.Browser + Request.Browser.Version
            Dim logmessage As String = String.Format(cm.ErrorLogMessageFormat, ipaddress, userbrowser, guserid, "基023画", strProcName, expt.Source, expt.Message)
            cm.LogWrite(logmessage)
            Throw expt
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Runs the checks for this form through ClsCheck and marks each field whose rule failed with
    ''' "ERR" in its K…MK label. It focuses the first such field in test order and opens the error
    ''' print page in a new window. It returns True whenever no exception occurs, whether or not
    ''' errors were found.
    ''' </summary>
    Private Function Data_Check() As Boolean
        Dim ret As Boolean = False
        ' This local cm hides the page-level ClsCommon field, so every cm call in this method goes
        ' to ClsCheck, including Close in the Finally block.
        Dim cm As ClsCheck = Nothing
        cm = New ClsCheck
        ' Open is called before the Try, so the Close in Finally runs only after Open has
        ' succeeded.
        cm.Open()
        ' The checker gets the same key values the page was opened with before any check runs.
        cm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        cm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        cm.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        cm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        cm.gdiv = gdiv
        '
        Dim focus_ctl As Web.UI.WebControls.TextBox = Nothing
        Try
            ' Markers from a previous check are cleared first, because labels keep their text
            ' across postbacks.
            K041MK.Text = ""
            K022MK.Text = ""
            K011MK.Text = ""
            K012MK.Text = ""
            K013MK.Text = ""
            K014MK.Text = ""
            K015MK.Text = ""
            K017MK.Text = ""
            K018MK.Text = ""
            K019MK.Text = ""
            K023MK.Text = ""
            K024MK.Text = ""
            K025MK.Text = ""
            K091MK.Text = ""
            K092MK.Text = ""
            K094MK.Text = ""
            K095MK.Text = ""
            K097MK.Text = ""
            K098MK.Text = ""
            focus_ctl = Nothing
            ' The call order is kept: ERRW削 first, then 基023CHK1 and 基023CHK2, then ERR作(50), and
            ' only after those the Exist queries below.
            cm.ERRW削()

            cm.基023CHK1(0)
            cm.基023CHK2(0)
            cm.ERR作(50)
            ' Each test asks Exist about one error code with the filter 正誤='×'. A hit sets one
            ' marker, and it picks the box to focus only if no earlier test matched. Because the
            ' tests run in this fixed order, an error on H041 wins focus over all later ones.
            If cm.Exist(1, "K023001", "CHERR", "ERRCD", "正誤='×' ") Then
                K041MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H041
                End If
            End If
            If cm.Exist(1, "K023002", "CHERR", "ERRCD", "正誤='×' ") Then
                K022MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H022
                End If
            End If
            If cm.Exist(1, "K023017", "CHERR", "ERRCD", "正誤='×' ") Then
                K011MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H011
                End If
            End If
            If cm.Exist(1, "K023019", "CHERR", "ERRCD", "正誤='×' ") Then
                K013MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H013
                End If
            End If
            If cm.Exist(1, "K023021", "CHERR", "ERRCD", "正誤='×' ") Then
                K023MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H023
                End If
            End If
            If cm.Exist(1, "K023023", "CHERR", "ERRCD", "正誤='×' ") Then
                K014MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H014
                End If
            End If
            If cm.Exist(1, "K023025", "CHERR", "ERRCD", "正誤='×' ") Then
                K024MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H024
                End If
            End If
            If cm.Exist(1, "K023027", "CHERR", "ERRCD", "正誤='×' ") Then
                K015MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H015
                End If
            End If
            If cm.Exist(1, "K023029", "CHERR", "ERRCD", "正誤='×' ") Then
                K025MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H025
                End If
            End If
            ' K023031 uses the H013 marker that K023019 also uses. In the same way K023033 and
            ' K023035 share markers with K023023 and K023027. Either code of a pair marks the
            ' field.
            If cm.Exist(1, "K023031", "CHERR", "ERRCD", "正誤='×' ") Then
                K013MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H013
                End If
            End If
            If cm.Exist(1, "K023033", "CHERR", "ERRCD", "正誤='×' ") Then
                K014MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H014
                End If
            End If
            If cm.Exist(1, "K023035", "CHERR", "ERRCD", "正誤='×' ") Then
                K015MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H015
                End If
            End If
            If cm.Exist(1, "K023037", "CHERR", "ERRCD", "正誤='×' ") Then
                K017MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H017
                End If
            End If
            If cm.Exist(1, "K023039", "CHERR", "ERRCD", "正誤='×' ") Then
                K018MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H018
                End If
            End If
            If cm.Exist(1, "K023041", "CHERR", "ERRCD", "正誤='×' ") Then
                K019MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H019
                End If
            End If
            If cm.Exist(1, "K023060", "CHERR", "ERRCD", "正誤='×' ") Then
                K091MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H091
                End If
            End If
            If cm.Exist(1, "K023062", "CHERR", "ERRCD", "正誤='×' ") Then
                K092MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H092
                End If
            End If
            If cm.Exist(1, "K023064", "CHERR", "ERRCD", "正誤='×' ") Then
                K094MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H094
                End If
            End If
            If cm.Exist(1, "K023066", "CHERR", "ERRCD", "正誤='×' ") Then
                K095MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H095
                End If
            End If
            If cm.Exist(1, "K023068", "CHERR", "ERRCD", "正誤='×' ") Then
                K097MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H097
                End If
            End If
            If cm.Exist(1, "K023070", "CHERR", "ERRCD", "正誤='×' ") Then
                K098MK.Text = "ERR"
                If focus_ctl Is Nothing Then
                    focus_ctl = H098
                End If
            End If
            ' Nothing is focused when no rule failed.
            If focus_ctl IsNot Nothing Then
                focus_ctl.Focus()
            End If
            ' gskbn1 is set to "K" on pm, and pm is written back to Session("Param"), so the next
            ' Page_Load copies the new value into gskbn1.
            pm.gskbn1 = "K"
            Session("Param") = pm
            ' The print window is requested after every check that ends without an exception, even
            ' when no error was found. It opens from a startup script once the response reaches
            ' the browser.
            Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")
            ret = True
        Catch expt As Exception
            ' On an exception the message goes to the browser and the result stays False.
            JMsgBox("Data_Check", expt.Message)
        Finally
            cm.Close()
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Builds the SELECT for the page's key. Every column is aliased with a tb1_ prefix, and
    ''' Gamen_Set reads the reader by exactly these aliases. A column added here needs a matching
    ''' read there, and the reverse.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim wsql As String = ""

        wsql = "select "
        wsql = wsql & " tb1.年度 as tb1_年度"
        wsql = wsql & ",tb1.入力フラグ as tb1_入力フラグ"
        wsql = wsql & ",tb1.H091 as tb1_H091"
        wsql = wsql & ",tb1.H092 as tb1_H092"
        wsql = wsql & ",tb1.H094 as tb1_H094"
        wsql = wsql & ",tb1.H095 as tb1_H095"
        wsql = wsql & ",tb1.H097 as tb1_H097"
        wsql = wsql & ",tb1.H098 as tb1_H098"
        wsql = wsql & ",tb1.都道府県番号 as tb1_都道府県番号"
        wsql = wsql & ",tb1.保険者番号 as tb1_保険者番号"
        ' The A111 to A120 columns are read here and shown in the H111 to H120 boxes.
        ' Sql_Update_Set_01 maps them back the same way.
        wsql = wsql & ",tb1.A111 as tb1_A111"
        wsql = wsql & ",tb1.A112 as tb1_A112"
        wsql = wsql & ",tb1.A114 as tb1_A114"
        wsql = wsql & ",tb1.A115 as tb1_A115"
        wsql = wsql & ",tb1.A117 as tb1_A117"
        wsql = wsql & ",tb1.A118 as tb1_A118"
        wsql = wsql & ",tb1.入力フラグ２ as tb1_入力フラグ２"
        wsql = wsql & ",tb1.H041 as tb1_H041"
        wsql = wsql & ",tb1.H078 as tb1_H078"
        wsql = wsql & ",tb1.H088 as tb1_H088"
        wsql = wsql & ",tb1.H089 as tb1_H089"
        wsql = wsql & ",tb1.H079 as tb1_H079"
        wsql = wsql & ",tb1.H080 as tb1_H080"
        wsql = wsql & ",tb1.H090 as tb1_H090"
        wsql = wsql & ",tb1.入力フラグ３ as tb1_入力フラグ３"
        wsql = wsql & ",tb1.H056 as tb1_H056"
        wsql = wsql & ",tb1.H057 as tb1_H057"
        wsql = wsql & ",tb1.H058 as tb1_H058"
        wsql = wsql & ",tb1.H059 as tb1_H059"
        wsql = wsql & ",tb1.H011 as tb1_H011"
        wsql = wsql & ",tb1.H012 as tb1_H012"
        wsql = wsql & ",tb1.H013 as tb1_H013"
        wsql = wsql & ",tb1.H014 as tb1_H014"
        wsql = wsql & ",tb1.H015 as tb1_H015"
        wsql = wsql & ",tb1.H017 as tb1_H017"
        wsql = wsql & ",tb1.H018 as tb1_H018"
        wsql = wsql & ",tb1.H019 as tb1_H019"
        wsql = wsql & ",tb1.H071 as tb1_H071"
        wsql = wsql & ",tb1.H081 as tb1_H081"
        wsql = wsql & ",tb1.H060 as tb1_H060"
        wsql = wsql & ",tb1.H023 as tb1_H023"
        wsql = wsql & ",tb1.H024 as tb1_H024"
        wsql = wsql & ",tb1.H025 as tb1_H025"
        wsql = wsql & ",tb1.H027 as tb1_H027"
        wsql = wsql & ",tb1.H029 as tb1_H029"
        wsql = wsql & ",tb1.H028 as tb1_H028"
        wsql = wsql & ",tb1.H016 as tb1_H016"
        wsql = wsql & ",tb1.H020 as tb1_H020"
        wsql = wsql & ",tb1.H022 as tb1_H022"
        wsql = wsql & ",tb1.H026 as tb1_H026"
        wsql = wsql & ",tb1.H030 as tb1_H030"
        wsql = wsql & ",tb1.H100 as tb1_H100"
        wsql = wsql & ",tb1.H093 as tb1_H093"
        wsql = wsql & ",tb1.H096 as tb1_H096"
        wsql = wsql & ",tb1.H099 as tb1_H099"
        wsql = wsql & ",tb1.A120 as tb1_A120"
        wsql = wsql & ",tb1.A113 as tb1_A113"
        wsql = wsql & ",tb1.A116 as tb1_A116"
        wsql = wsql & ",tb1.A119 as tb1_A119"
        wsql = wsql & ",tb1.省令8条 as tb1_省令8条"
        ' UPDCHK is read so that Gamen_Set can keep it in gupdchk(1) as the value a later update
        ' must match.
        wsql = wsql & ",tb1.UPDCHK as tb1_UPDCHK"
        wsql = wsql & " from 様式23H0 as tb1"


        ' gﾈﾝﾄﾞ is a Date turned into text by VB's implicit conversion, which follows the server's
        ' culture and drops a midnight time part. Sql_Update_Set_01 builds its WHERE the same way,
        ' so both statements address the same row. The two numbers are written without quotes or
        ' padding, for example 5 and 7.
        wsql = wsql & "  where tb1.年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  tb1.都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and  tb1.保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        wsql = wsql & ";"
        Return wsql
    End Function

    ''' <summary>
    ''' Copies one reader row into the boxes, using "0" for each NULL column. IIf evaluates both
    ''' branches, so String.Format also runs on a NULL value and its result is dropped. After
    ''' filling the boxes it applies the lock rules and records the row's UPDCHK for the optimistic
    ''' lock.
    ''' </summary>
    Private Function Gamen_Set(ByVal Rd As System.Data.Odbc.OdbcDataReader) As Boolean
        入力フラグ.Text = IIf(IsDBNull(Rd("tb1_入力フラグ")) = False, String.Format("{0:0}", Rd("tb1_入力フラグ")), "0")
        入力フラグ２.Text = IIf(IsDBNull(Rd("tb1_入力フラグ２")) = False, String.Format("{0:0}", Rd("tb1_入力フラグ２")), "0")
        入力フラグ３.Text = IIf(IsDBNull(Rd("tb1_入力フラグ３")) = False, String.Format("{0:0}", Rd("tb1_入力フラグ３")), "0")
        'データセット
        H011.Text = IIf(IsDBNull(Rd("tb1_H011")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H011")), "0")
        ' With "#,###,###,##0", 1234567 shows as "1,234,567" and 0 shows as "0", and fractions are
        ' rounded to whole numbers. Gamen_Check reformats input with the same pattern, and
        ' Decimal.Parse in Sql_Update_Set_01 accepts the group separators.
        H012.Text = IIf(IsDBNull(Rd("tb1_H012")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H012")), "0")
        H013.Text = IIf(IsDBNull(Rd("tb1_H013")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H013")), "0")
        H014.Text = IIf(IsDBNull(Rd("tb1_H014")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H014")), "0")
        H015.Text = IIf(IsDBNull(Rd("tb1_H015")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H015")), "0")
        H016.Text = IIf(IsDBNull(Rd("tb1_H016")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H016")), "0")
        H017.Text = IIf(IsDBNull(Rd("tb1_H017")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H017")), "0")
        H018.Text = IIf(IsDBNull(Rd("tb1_H018")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H018")), "0")
        H019.Text = IIf(IsDBNull(Rd("tb1_H019")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H019")), "0")
        H020.Text = IIf(IsDBNull(Rd("tb1_H020")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H020")), "0")
        ' H022 uses a shorter pattern, but # placeholders never cut digits, so 12345678 still
        ' shows as "12,345,678".
        H022.Text = IIf(IsDBNull(Rd("tb1_H022")) = False, String.Format("{0:###,##0}", Rd("tb1_H022")), "0")
        ' H041 is shown as a plain whole number without separators; Gamen_Check accepts only 1 to
        ' 3 for it.
        H041.Text = IIf(IsDBNull(Rd("tb1_H041")) = False, String.Format("{0:0}", Rd("tb1_H041")), "0")
        H023.Text = IIf(IsDBNull(Rd("tb1_H023")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H023")), "0")
        H024.Text = IIf(IsDBNull(Rd("tb1_H024")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H024")), "0")
        H025.Text = IIf(IsDBNull(Rd("tb1_H025")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H025")), "0")
        H026.Text = IIf(IsDBNull(Rd("tb1_H026")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H026")), "0")
        H027.Text = IIf(IsDBNull(Rd("tb1_H027")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H027")), "0")
        H028.Text = IIf(IsDBNull(Rd("tb1_H028")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H028")), "0")
        H029.Text = IIf(IsDBNull(Rd("tb1_H029")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H029")), "0")
        H030.Text = IIf(IsDBNull(Rd("tb1_H030")) = False, String.Format("{0:#,###,###,##0}", Rd("tb1_H030")), "0")
        ' This wider pattern gives the same output as the shorter ones above for any value.
        H056.Text = IIf(IsDBNull(Rd("tb1_H056")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H056")), "0")
        H057.Text = IIf(IsDBNull(Rd("tb1_H057")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H057")), "0")
        H058.Text = IIf(IsDBNull(Rd("tb1_H058")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H058")), "0")
        H059.Text = IIf(IsDBNull(Rd("tb1_H059")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H059")), "0")
        H060.Text = IIf(IsDBNull(Rd("tb1_H060")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H060")), "0")
        H071.Text = IIf(IsDBNull(Rd("tb1_H071")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H071")), "0")
        H078.Text = IIf(IsDBNull(Rd("tb1_H078")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H078")), "0")
        H079.Text = IIf(IsDBNull(Rd("tb1_H079")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H079")), "0")
        H080.Text = IIf(IsDBNull(Rd("tb1_H080")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H080")), "0")
        H081.Text = IIf(IsDBNull(Rd("tb1_H081")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H081")), "0")
        H088.Text = IIf(IsDBNull(Rd("tb1_H088")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H088")), "0")
        H089.Text = IIf(IsDBNull(Rd("tb1_H089")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H089")), "0")
        H090.Text = IIf(IsDBNull(Rd("tb1_H090")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H090")), "0")
        H091.Text = IIf(IsDBNull(Rd("tb1_H091")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H091")), "0")
        H092.Text = IIf(IsDBNull(Rd("tb1_H092")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H092")), "0")
        H094.Text = IIf(IsDBNull(Rd("tb1_H094")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H094")), "0")
        H095.Text = IIf(IsDBNull(Rd("tb1_H095")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H095")), "0")
        H097.Text = IIf(IsDBNull(Rd("tb1_H097")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H097")), "0")
        H098.Text = IIf(IsDBNull(Rd("tb1_H098")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H098")), "0")
        H100.Text = IIf(IsDBNull(Rd("tb1_H100")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H100")), "0")
        H093.Text = IIf(IsDBNull(Rd("tb1_H093")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H093")), "0")
        H096.Text = IIf(IsDBNull(Rd("tb1_H096")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H096")), "0")
        H099.Text = IIf(IsDBNull(Rd("tb1_H099")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_H099")), "0")
        ' The H111 to H120 boxes are filled from A-named columns, not H-named ones.
        H111.Text = IIf(IsDBNull(Rd("tb1_A111")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_A111")), "0")
        H112.Text = IIf(IsDBNull(Rd("tb1_A112")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_A112")), "0")
        H114.Text = IIf(IsDBNull(Rd("tb1_A114")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_A114")), "0")
        H115.Text = IIf(IsDBNull(Rd("tb1_A115")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_A115")), "0")
        H117.Text = IIf(IsDBNull(Rd("tb1_A117")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_A117")), "0")
        H118.Text = IIf(IsDBNull(Rd("tb1_A118")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_A118")), "0")
        H120.Text = IIf(IsDBNull(Rd("tb1_A120")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_A120")), "0")
        H113.Text = IIf(IsDBNull(Rd("tb1_A113")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_A113")), "0")
        H116.Text = IIf(IsDBNull(Rd("tb1_A116")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_A116")), "0")
        H119.Text = IIf(IsDBNull(Rd("tb1_A119")) = False, String.Format("{0:###,###,###,##0}", Rd("tb1_A119")), "0")
        '
        TCD.Text = IIf(IsDBNull(Rd("tb1_都道府県番号")) = False, String.Format("{0:00}", Rd("tb1_都道府県番号")), "0")

        ' The key boxes are overwritten from the row. On NULL they show "0", and Sql_Update_Set_01
        ' then writes that value back.
        HCD.Text = IIf(IsDBNull(Rd("tb1_保険者番号")) = False, String.Format("{0:000}", Rd("tb1_保険者番号")), "0")
        算定省令.Text = IIf(IsDBNull(Rd("tb1_省令8条")) = False, Rd("tb1_省令8条"), "")
        '
        Me.転記フラグ.Text = cm.Refer2("基様式選択表", "Y023F", "NENDO = '" & Rd("tb1_年度") & "' And TCD = " & Rd("tb1_都道府県番号") & " And HCD = " & Rd("tb1_保険者番号"), "")
        If Me.転記フラグ.Text <> "0" Then
            H011.ReadOnly = True
            H011.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H012.ReadOnly = True
            H012.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H013.ReadOnly = True
            H013.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H014.ReadOnly = True
            H014.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H015.ReadOnly = True
            H015.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H017.ReadOnly = True
            H017.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H018.ReadOnly = True
            H018.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H019.ReadOnly = True
            H019.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H041.ReadOnly = True
            H041.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H023.ReadOnly = True
            H023.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H024.ReadOnly = True
            H024.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H025.ReadOnly = True
            H025.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H027.ReadOnly = True
            H027.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H028.ReadOnly = True
            H028.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H029.ReadOnly = True
            H029.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H056.ReadOnly = True
            H056.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H057.ReadOnly = True
            H057.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H058.ReadOnly = True
            H058.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H059.ReadOnly = True
            H059.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H060.ReadOnly = True
            H060.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H071.ReadOnly = True
            H071.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            H081.ReadOnly = True
            H081.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        End If
        '
        If Me.入力フラグ.Text <> "0" Then
            ' A non-zero 入力フラグ unlocks boxes that Page_Load made read-only and gives them a white
            ' background. 入力フラグ shows "0" for NULL, so a NULL flag leaves them locked.
            H091.ReadOnly = False
            H091.BackColor = System.Drawing.Color.White
            H092.ReadOnly = False
            H092.BackColor = System.Drawing.Color.White
            H094.ReadOnly = False
            H094.BackColor = System.Drawing.Color.White
            H095.ReadOnly = False
            H095.BackColor = System.Drawing.Color.White
            H097.ReadOnly = False
            H097.BackColor = System.Drawing.Color.White
            H098.ReadOnly = False
            H098.BackColor = System.Drawing.Color.White
            H111.ReadOnly = False
            H111.BackColor = System.Drawing.Color.White
            H112.ReadOnly = False
            H112.BackColor = System.Drawing.Color.White
            H114.ReadOnly = False
            H114.BackColor = System.Drawing.Color.White
            H115.ReadOnly = False
            H115.BackColor = System.Drawing.Color.White
            H117.ReadOnly = False
            H117.BackColor = System.Drawing.Color.White
            H118.ReadOnly = False
            H118.BackColor = System.Drawing.Color.White
        End If
        '
        If Me.入力フラグ２.Text <> "0" Then
            ' This runs after the 転記フラグ block, so a non-zero 入力フラグ２ unlocks H041 even when 転記フラグ
            ' has just locked it.
            H041.ReadOnly = False
            H041.BackColor = System.Drawing.Color.White
        End If
        '
        If Me.入力フラグ３.Text <> "0" Then
            ' A non-zero 入力フラグ３ unlocks these six boxes, which Page_Load always makes read-only.
            H078.ReadOnly = False
            H078.BackColor = System.Drawing.Color.White
            H079.ReadOnly = False
            H079.BackColor = System.Drawing.Color.White
            H080.ReadOnly = False
            H080.BackColor = System.Drawing.Color.White
            H088.ReadOnly = False
            H088.BackColor = System.Drawing.Color.White
            H089.ReadOnly = False
            H089.BackColor = System.Drawing.Color.White
            H090.ReadOnly = False
            H090.BackColor = System.Drawing.Color.White
        End If

        ' Loading resets the lock: no pending stamp in slot 0 and the row's current UPDCHK in slot
        ' 1. When this runs inside 登録ボタン_Click, it picks up the stamp Data_Update just wrote.
        gupdchk(0) = ""
        gupdchk(1) = Rd("tb1_UPDCHK")
        Session("UpdChk") = gupdchk
        Return True
    End Function
    ''' <summary>
    ''' Normalises and validates each box the user may edit, in screen order. Each box is converted
    ''' to half-width characters and parsed as a decimal with the current culture. On success it is
    ''' rewritten in its display pattern. On failure it is set to "0" and, if it is the first
    ''' failure, chosen for focus. Boxes that Page_Load always locks are not checked. A False result
    ''' stops 登録ボタン_Click before any database work.
    ''' </summary>
    Private Function Gamen_Check() As Boolean
        Dim ret As Boolean
        Dim focus_flag As Boolean = False
        Dim focus_ctl As Web.UI.WebControls.TextBox = Nothing
        ' StrConv with Narrow turns full-width digits and signs into half-width ones, so "１２３"
        ' becomes "123" before parsing.
        H011.Text = StrConv(H011.Text, VbStrConv.Narrow)
        ' NumberStyles.Any with no provider uses the current culture and allows group separators,
        ' signs, currency symbols and exponents. The parsed value is thrown away, and CDec below
        ' parses the text again.
        If Decimal.TryParse(H011.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            ' The integer 0 becomes the text "0" through implicit conversion.
            H011.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H011

            End If
        Else
            ' Example: "1234.6" parses, and the pattern rounds and groups it to "1,235". "１，０００"
            ' is narrowed to "1,000" and stays "1,000".
            H011.Text = String.Format("{0:#,###,###,##0}", CDec(H011.Text))
        End If

        H012.Text = StrConv(H012.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H012.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H012.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H012

            End If
        Else
            H012.Text = String.Format("{0:#,###,###,##0}", CDec(H012.Text))
        End If
        H013.Text = StrConv(H013.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H013.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H013.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H013

            End If
        Else
            H013.Text = String.Format("{0:#,###,###,##0}", CDec(H013.Text))
        End If
        H014.Text = StrConv(H014.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H014.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H014.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H014

            End If
        Else
            H014.Text = String.Format("{0:#,###,###,##0}", CDec(H014.Text))
        End If

        H015.Text = StrConv(H015.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H015.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H015.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H015
            End If
        Else
            H015.Text = String.Format("{0:#,###,###,##0}", CDec(H015.Text))
        End If

        H017.Text = StrConv(H017.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H017.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H017.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H017

            End If
        Else
            H017.Text = String.Format("{0:#,###,###,##0}", CDec(H017.Text))
        End If
        H018.Text = StrConv(H018.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H018.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H018.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H018

            End If
        Else
            H018.Text = String.Format("{0:#,###,###,##0}", CDec(H018.Text))
        End If
        H019.Text = StrConv(H019.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H019.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H019.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H019

            End If
        Else
            H019.Text = String.Format("{0:#,###,###,##0}", CDec(H019.Text))
        End If
        H041.Text = StrConv(H041.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H041.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H041.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H041

            End If
        Else
            ' H041 must lie between 1 and 3. The text is compared with the numbers through
            ' implicit conversion. An out-of-range value is flagged for focus but kept, then
            ' rounded by "{0:0}", so 3.4 fails the check yet stays on screen as "3".
            If H041.Text < 1 Or H041.Text > 3 Then
                If focus_flag = False Then
                    focus_flag = True
                    focus_ctl = H041
                End If
            End If
            H041.Text = String.Format("{0:0}", CDec(H041.Text))
        End If
        H023.Text = StrConv(H023.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H023.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H023.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H023

            End If
        Else
            H023.Text = String.Format("{0:#,###,###,##0}", CDec(H023.Text))
        End If
        H024.Text = StrConv(H024.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H024.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H024.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H024

            End If
        Else
            H024.Text = String.Format("{0:#,###,###,##0}", CDec(H024.Text))
        End If
        H025.Text = StrConv(H025.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H025.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            H025.Text = 0
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H025

            End If
        Else
            H025.Text = String.Format("{0:#,###,###,##0}", CDec(H025.Text))
        End If

        ' From here the failure branch chooses focus first and resets the box second; the result
        ' is the same as above.
        H027.Text = StrConv(H027.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H027.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H027

            End If
            H027.Text = 0
        Else
            H027.Text = String.Format("{0:#,###,###,##0}", CDec(H027.Text))
        End If

        H028.Text = StrConv(H028.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H028.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H028

            End If
            H028.Text = 0
        Else
            H028.Text = String.Format("{0:#,###,###,##0}", CDec(H028.Text))
        End If

        H029.Text = StrConv(H029.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H029.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H029

            End If
            H029.Text = 0
        Else
            H029.Text = String.Format("{0:#,###,###,##0}", CDec(H029.Text))
        End If

        ' These boxes use the wider display pattern that matches Gamen_Set, so a value looks the
        ' same after loading and after checking.
        H056.Text = StrConv(H056.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H056.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H056

            End If
            H056.Text = 0
        Else
            H056.Text = String.Format("{0:###,###,###,##0}", CDec(H056.Text))
        End If
        H057.Text = StrConv(H057.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H057.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H057

            End If
            H057.Text = 0
        Else
            H057.Text = String.Format("{0:###,###,###,##0}", CDec(H057.Text))
        End If
        H058.Text = StrConv(H058.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H058.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H058

            End If
            H058.Text = 0
        Else
            H058.Text = String.Format("{0:###,###,###,##0}", CDec(H058.Text))
        End If
        H059.Text = StrConv(H059.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H059.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H059

            End If
            H059.Text = 0
        Else
            H059.Text = String.Format("{0:###,###,###,##0}", CDec(H059.Text))
        End If
        H060.Text = StrConv(H060.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H060.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H060

            End If
            H060.Text = 0
        Else
            H060.Text = String.Format("{0:###,###,###,##0}", CDec(H060.Text))
        End If
        H071.Text = StrConv(H071.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H071.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H071

            End If
            H071.Text = 0
        Else
            H071.Text = String.Format("{0:###,###,###,##0}", CDec(H071.Text))
        End If
        H078.Text = StrConv(H078.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H078.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H078

            End If
            H078.Text = 0
        Else
            H078.Text = String.Format("{0:###,###,###,##0}", CDec(H078.Text))
        End If
        H079.Text = StrConv(H079.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H079.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H079

            End If
            H079.Text = 0
        Else
            H079.Text = String.Format("{0:###,###,###,##0}", CDec(H079.Text))
        End If
        H080.Text = StrConv(H080.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H080.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H080

            End If
            H080.Text = 0
        Else
            H080.Text = String.Format("{0:###,###,###,##0}", CDec(H080.Text))
        End If
        H081.Text = StrConv(H081.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H081.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H081

            End If
            H081.Text = 0
        Else
            H081.Text = String.Format("{0:###,###,###,##0}", CDec(H081.Text))
        End If
        H088.Text = StrConv(H088.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H088.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H088

            End If
            H088.Text = 0
        Else
            H088.Text = String.Format("{0:###,###,###,##0}", CDec(H088.Text))
        End If
        H089.Text = StrConv(H089.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H089.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H089

            End If
            H089.Text = 0
        Else
            H089.Text = String.Format("{0:###,###,###,##0}", CDec(H089.Text))
        End If
        H090.Text = StrConv(H090.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H090.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H090

            End If
            H090.Text = 0
        Else
            H090.Text = String.Format("{0:###,###,###,##0}", CDec(H090.Text))
        End If

        H091.Text = StrConv(H091.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H091.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H091

            End If
            H091.Text = 0
        Else
            H091.Text = String.Format("{0:###,###,###,##0}", CDec(H091.Text))
        End If
        H092.Text = StrConv(H092.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H092.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H092

            End If
            H092.Text = 0
        Else
            H092.Text = String.Format("{0:###,###,###,##0}", CDec(H092.Text))
        End If
        H094.Text = StrConv(H094.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H094.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H094

            End If
            H094.Text = 0
        Else
            H094.Text = String.Format("{0:###,###,###,##0}", CDec(H094.Text))
        End If
        H095.Text = StrConv(H095.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H095.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H095

            End If
            H095.Text = 0
        Else
            H095.Text = String.Format("{0:###,###,###,##0}", CDec(H095.Text))
        End If
        H097.Text = StrConv(H097.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H097.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H097

            End If
            H097.Text = 0
        Else
            H097.Text = String.Format("{0:###,###,###,##0}", CDec(H097.Text))
        End If
        H098.Text = StrConv(H098.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H098.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H098

            End If
            H098.Text = 0
        Else
            H098.Text = String.Format("{0:###,###,###,##0}", CDec(H098.Text))
        End If
        H111.Text = StrConv(H111.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H111.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H111

            End If
            H111.Text = 0
        Else
            H111.Text = String.Format("{0:###,###,###,##0}", CDec(H111.Text))
        End If
        H112.Text = StrConv(H112.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H112.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H112

            End If
            H112.Text = 0
        Else
            H112.Text = String.Format("{0:###,###,###,##0}", CDec(H112.Text))
        End If
        H114.Text = StrConv(H114.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H114.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H114

            End If
            H114.Text = 0
        Else
            H114.Text = String.Format("{0:###,###,###,##0}", CDec(H114.Text))
        End If
        H115.Text = StrConv(H115.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H115.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H115

            End If
            H115.Text = 0
        Else
            H115.Text = String.Format("{0:###,###,###,##0}", CDec(H115.Text))
        End If
        H117.Text = StrConv(H117.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H117.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H117

            End If
            H117.Text = 0
        Else
            H117.Text = String.Format("{0:###,###,###,##0}", CDec(H117.Text))
        End If
        H118.Text = StrConv(H118.Text, VbStrConv.Narrow)
        If Decimal.TryParse(H118.Text, Globalization.NumberStyles.Any, Nothing, 0D) = False Then
            If focus_flag = False Then
                focus_flag = True
                focus_ctl = H118

            End If
            H118.Text = 0
        Else
            H118.Text = String.Format("{0:###,###,###,##0}", CDec(H118.Text))
        End If

        ' Any failure shows one alert and focuses the first failing box. Failing boxes already
        ' hold "0", except an out-of-range H041, which keeps its value.
        If focus_flag Then
            JMsgBox("データチェック", "入力内容を確認して下さい。")
            focus_ctl.Focus()
            ret = False
        Else
            ret = True
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Builds the UPDATE for every column the page shows, including the always read-only boxes, by
    ''' parsing each box's current text with Decimal.Parse. It relies on Gamen_Check having
    ''' normalised the editable boxes first, and on Data_Update having placed the new stamp in
    ''' gupdchk(0).
    ''' </summary>
    Private Function Sql_Update_Set_01() As String
        Dim wsql As String = ""
        wsql = "UPDATE 様式23H0 SET "
        'データ更新
        wsql = wsql & " 入力フラグ =  " & Decimal.Parse(入力フラグ.Text).ToString
        ' The flag boxes hold whole numbers written by Gamen_Set's "{0:0}" pattern, so they parse
        ' directly.
        wsql = wsql & ",入力フラグ２ =  " & Decimal.Parse(入力フラグ２.Text).ToString
        wsql = wsql & ",入力フラグ３ =  " & Decimal.Parse(入力フラグ３.Text).ToString
        '
        wsql = wsql & ",H011 =  " & Decimal.Parse(H011.Text).ToString
        wsql = wsql & ",H012 =  " & Decimal.Parse(H012.Text).ToString
        wsql = wsql & ",H013 =  " & Decimal.Parse(H013.Text).ToString
        wsql = wsql & ",H014 =  " & Decimal.Parse(H014.Text).ToString
        wsql = wsql & ",H015 =  " & Decimal.Parse(H015.Text).ToString
        ' Decimal.Parse accepts the group separators that the display patterns add, so "1,234,567"
        ' is written as 1234567.
        wsql = wsql & ",H016 =  " & Decimal.Parse(H016.Text).ToString
        wsql = wsql & ",H017 =  " & Decimal.Parse(H017.Text).ToString
        wsql = wsql & ",H018 =  " & Decimal.Parse(H018.Text).ToString
        wsql = wsql & ",H019 =  " & Decimal.Parse(H019.Text).ToString
        wsql = wsql & ",H020 =  " & Decimal.Parse(H020.Text).ToString
        wsql = wsql & ",H022 =  " & Decimal.Parse(H022.Text).ToString
        wsql = wsql & ",H041 =  " & Decimal.Parse(H041.Text).ToString
        wsql = wsql & ",H023 =  " & Decimal.Parse(H023.Text).ToString
        wsql = wsql & ",H024 =  " & Decimal.Parse(H024.Text).ToString
        wsql = wsql & ",H025 =  " & Decimal.Parse(H025.Text).ToString
        wsql = wsql & ",H026 =  " & Decimal.Parse(H026.Text).ToString
        wsql = wsql & ",H027 =  " & Decimal.Parse(H027.Text).ToString
        wsql = wsql & ",H028 =  " & Decimal.Parse(H028.Text).ToString
        wsql = wsql & ",H029 =  " & Decimal.Parse(H029.Text).ToString
        wsql = wsql & ",H030 =  " & Decimal.Parse(H030.Text).ToString
        wsql = wsql & ",H056 =  " & Decimal.Parse(H056.Text).ToString
        wsql = wsql & ",H057 =  " & Decimal.Parse(H057.Text).ToString
        wsql = wsql & ",H058 =  " & Decimal.Parse(H058.Text).ToString
        wsql = wsql & ",H059 =  " & Decimal.Parse(H059.Text).ToString
        wsql = wsql & ",H060 =  " & Decimal.Parse(H060.Text).ToString
        wsql = wsql & ",H071 =  " & Decimal.Parse(H071.Text).ToString
        wsql = wsql & ",H078 =  " & Decimal.Parse(H078.Text).ToString
        wsql = wsql & ",H079 =  " & Decimal.Parse(H079.Text).ToString
        wsql = wsql & ",H080 =  " & Decimal.Parse(H080.Text).ToString
        wsql = wsql & ",H081 =  " & Decimal.Parse(H081.Text).ToString
        wsql = wsql & ",H088 =  " & Decimal.Parse(H088.Text).ToString
        wsql = wsql & ",H089 =  " & Decimal.Parse(H089.Text).ToString
        wsql = wsql & ",H090 =  " & Decimal.Parse(H090.Text).ToString
        wsql = wsql & ",H091 =  " & Decimal.Parse(H091.Text).ToString
        wsql = wsql & ",H092 =  " & Decimal.Parse(H092.Text).ToString
        wsql = wsql & ",H094 =  " & Decimal.Parse(H094.Text).ToString
        wsql = wsql & ",H095 =  " & Decimal.Parse(H095.Text).ToString
        wsql = wsql & ",H097 =  " & Decimal.Parse(H097.Text).ToString
        wsql = wsql & ",H098 =  " & Decimal.Parse(H098.Text).ToString
        wsql = wsql & ",H100 =  " & Decimal.Parse(H100.Text).ToString
        wsql = wsql & ",H093 =  " & Decimal.Parse(H093.Text).ToString
        wsql = wsql & ",H096 =  " & Decimal.Parse(H096.Text).ToString
        wsql = wsql & ",H099 =  " & Decimal.Parse(H099.Text).ToString

        ' The H111 to H120 boxes go back to the A-named columns they were read from in
        ' Sql_Select_Set.
        wsql = wsql & ",A111 =  " & Decimal.Parse(H111.Text).ToString
        wsql = wsql & ",A112 =  " & Decimal.Parse(H112.Text).ToString
        wsql = wsql & ",A114 =  " & Decimal.Parse(H114.Text).ToString
        wsql = wsql & ",A115 =  " & Decimal.Parse(H115.Text).ToString
        wsql = wsql & ",A117 =  " & Decimal.Parse(H117.Text).ToString
        wsql = wsql & ",A118 =  " & Decimal.Parse(H118.Text).ToString
        wsql = wsql & ",A120 =  " & Decimal.Parse(H120.Text).ToString
        wsql = wsql & ",A113 =  " & Decimal.Parse(H113.Text).ToString
        wsql = wsql & ",A116 =  " & Decimal.Parse(H116.Text).ToString
        wsql = wsql & ",A119 =  " & Decimal.Parse(H119.Text).ToString

        ' The key columns are also set from the TCD and HCD boxes, which Gamen_Set filled from the
        ' row itself; "05" is written as 5.
        wsql = wsql & ",都道府県番号 =  " & Decimal.Parse(TCD.Text).ToString
        wsql = wsql & ",保険者番号 =  " & Decimal.Parse(HCD.Text).ToString
        ' 算定省令 is the only text column, and it goes through cm.SanitizeSQL before being quoted.
        wsql = wsql & ",省令8条 = '" & cm.SanitizeSQL(算定省令.Text) & "'"

        ' The new stamp from Data_Update replaces UPDCHK in the same statement that checks the old
        ' one.
        wsql = wsql & ",UPDCHK = '" & gupdchk(0) & "'"
        'データ更新
        wsql = wsql & "  where 年度 =  '" & gﾈﾝﾄﾞ & "' " & " and  都道府県番号 =  " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString & "  and  保険者番号 =  " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString
        ' The update applies only while UPDCHK still equals the value this page last read or
        ' wrote. Otherwise no row matches and Data_Update reports the conflict.
        wsql = wsql & " AND UPDCHK = '" & gupdchk(1) & "'"

        wsql = wsql & ";"
        Return wsql
    End Function

    ''' <summary>
    ''' Runs the checks against the data already stored; the screen is not saved first.
    ''' </summary>
    Protected Sub ﾁｪｯｸボタン_Click(sender As Object, e As EventArgs) Handles ﾁｪｯｸボタン.Click
        Call Data_Check()
    End Sub

    ''' <summary>
    ''' Save handler, with a fixed order. Validation runs first, without a connection. Then one
    ''' transaction covers the locked update, the follow-up processing in ClsKousin and the reload,
    ''' so a failure in any step undoes all of them and the lock slots are restored.
    ''' </summary>
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click
        Dim db As New OdbcDbIf
        Dim strlockchk(2) As String
        Dim strProcName As String
        strProcName = System.Reflection.MethodBase.GetCurrentMethod().Name
        ' Invalid input returns before any connection is opened; Gamen_Check has already shown the
        ' alert.
        If Gamen_Check() = False Then
            Exit Sub
        End If
        ' Slots 0 to 2 are saved because Data_Update and the reload change them before it is known
        ' whether the transaction commits.
        strlockchk(0) = gupdchk(0)
        strlockchk(1) = gupdchk(1)
        strlockchk(2) = gupdchk(2)
        Try
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            db.BeginTransaction()
            ' Its return value is not used: a conflict or error arrives as an exception and goes
            ' to the Catch block.
            Call Data_Update(db)
            '
            Dim cm2 As New ClsKousin(db)
            cm2.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
            cm2.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            cm2.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            cm2.基023更(0)
            ' The reload runs before the commit on the same connection, so the screen shows the
            ' row as 基023更 left it and gupdchk(1) takes the stamp just written.
            Call Data_Set(db)
            ' After the commit the back button's leave prompt is removed; 戻るボタン_Click treats an
            ' empty OnClientClick as a completed save.
            db.CommitTransaction()
            戻るボタン.OnClientClick = ""
            '
            JMsgBox("データ登録", "入力したデータを登録しました。")
            戻るボタン.Focus()
        Catch expt As Exception
            ' Slot 0 is cleared and slots 1 and 2 get back their values from before the attempt,
            ' so a retry expects the UPDCHK the row had before this rolled-back save.
            gupdchk(0) = String.Empty
            gupdchk(1) = strlockchk(1)
            gupdchk(2) = strlockchk(2)
            Session("UpdChk") = gupdchk
            ' The rollback comes after the session update; the connection itself is closed in
            ' Finally on both paths.
            db.RollbackTransaction()
            Dim ipaddress As String = System.Web.HttpContext.Current.Request.UserHostAddress()
            Dim userbrowser As String = Request.Browser.Browser + Request.Browser.Version
            Dim logmessage As String = String.Format(cm.ErrorLogMessageFormat, ipaddress, userbrowser, guserid, "基023画", strProcName, expt.Source, expt.Message)
            cm.LogWrite(logmessage)
            JMsgBox(strProcName, expt.Message)
        Finally
            db.Disconnect()
        End Try
    End Sub
    ''' <summary>
    ''' Opens a PDF under the PDF folder relative to this page, named with a fixed prefix and the
    ''' four-digit year of gﾈﾝﾄﾞ.
    ''' </summary>
    Protected Sub 仕様ボタン_Click(sender As Object, e As EventArgs) Handles 仕様ボタン.Click
        Window_Open("PDF/K020300_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
    End Sub
    ''' <summary>
    ''' Leaves the page for gmenu, or for 基menu1.aspx when gmenu is empty. The OnClientClick value
    ''' set in earlier requests is kept across postbacks and decides whether the exit is logged as a
    ''' completed entry or a cancellation.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        ' In view-only mode the redirect ends the request here, so no ClsKan call or log entry is
        ' made.
        If pm.gLock = 1 Then
            If gmenu = "" Then
                Response.Redirect("基menu1.aspx")
            Else
                Response.Redirect(gmenu)
            End If
        End If

        ' OnClientClick is empty after a successful save on this page and also when gLock is 1.
        ' Only the first case gets this far.
        If 戻るボタン.OnClientClick = "" Then
            Dim ck As New ClsKan
            ' ClsKan.基S画 gets the page's key values plus fixed arguments, and it runs before the
            ' log entry is written.
            ck.基S画(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 0, 1, 299)
            '
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式第２－３号）", "")

        Else
            ' Leaving without a save is logged with the cancellation wording.
            cm.CyouLog_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "入力処理（様式第２－３号）（キャンセル）", "")

        End If
        If gmenu = "" Then
            Response.Redirect("基MENU1.aspx")
        Else
            Response.Redirect(gmenu)
        End If
    End Sub
    ''' <summary>
    ''' Opens pName in a new browser window by registering a startup script. pName and pTitle go
    ''' inside JavaScript string literals as given, so they must not contain single quotes.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        Dim objRandom As New System.Random()
        ' Next(99999) returns 0 to 99998. Padded to five digits, as in "Key00042", the number
        ' gives each registration its own key, so two windows requested in one response are both
        ' emitted.
        Dim iRndNum As Integer = objRandom.Next(99999)
        Me.ClientScript.RegisterStartupScript(Me.GetType(), "Key" & iRndNum.ToString("00000"), _
                        "<script type='text/javascript'>" & _
                        "window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')" & _
                        "</script>")
    End Sub
    ''' <summary>
    ''' Shows an alert when the response loads. Because the key "Mess1" is fixed, only the first
    ''' call in a response is emitted and later calls in the same request are ignored.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and both kinds of quote are removed from the detail text so it cannot end
        ' the JavaScript literal; "can't" becomes "cant". pMsg1 is not cleaned.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The VB text "\n" reaches the browser as a JavaScript escape, putting the title and the
        ' detail on separate lines.
        Me.ClientScript.RegisterClientScriptBlock(Page.GetType(), "Mess1", _
                        "<script type='text/javascript'>" & _
                        "alert('" & pMsg1 & "\n" & pMsg2 & "'); " & _
                         "</script>")
    End Sub
End Class
