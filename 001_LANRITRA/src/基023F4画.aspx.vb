' Code-behind for a page that shows one row of figures in a grid of text boxes, flags failing
' cells after a check run and writes changes back under a timestamp guard. Page_Load copies the
' session's Param object into page fields and builds a composite key. On first load it also locks
' the grid, fills the header labels and calls Data_Set, which reads one row and passes it to
' Gamen_Set. Data_Update runs two update statements on a caller-supplied connection and refreshes
' the timestamp array kept in Session("UpdChk"), while Data_Check marks failing cells with "ERR",
' focuses the first one and opens a print window. Option Strict Off is needed because the focus
' loop reaches Controls, Visible and ReadOnly through late-bound Object variables.
Option Strict Off
Imports System.Data.Odbc
Imports System.Reflection
Imports System.Web.UI.WebControls
Partial Public Class 基023F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The session check and the parameter copy run on every request, postbacks included, while all
    ''' control setup is limited to the first load.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("Param") Is Nothing Then
            ' Response.Redirect with only a URL ends the response, so for a timed-out session no
            ' later line runs and pm is never read while unset.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If
        'Param Get
        guserid = pm.guserid
        ' Each parameter is copied into a page field so the rest of the page, including the values
        ' handed to the check object in Data_Check, reads them without going back to the session.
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
        ' The key joins fixed-width parts: a four-digit year from gﾈﾝﾄﾞ, a six-digit year-month
        ' from gﾈﾝｹﾞﾂ, then the two codes and gdiv zero-padded to 2, 3 and 2 digits, 17 characters
        ' in all. For example, codes 7 and 5 with gdiv 1 add "07", "005" and "01" after the ten
        ' date digits.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") &
                  gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        ' Picks up the timestamp array stored by an earlier Data_Update in this session; when the
        ' entry is absent the field keeps whatever value it already had.
        If Not Session("UpdChk") Is Nothing Then
            gupdchk = Session("UpdChk")
        End If
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' When pm.gLock is 1 the page becomes view-only: the register and check buttons are
            ' hidden and the return button leaves without the prompt.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If
            '基本情報表示
            NENDO.Visible = False
            H09101.ReadOnly = True
            H09201.ReadOnly = True
            H09301.ReadOnly = True
            H09401.ReadOnly = True
            H09501.ReadOnly = True
            H09601.ReadOnly = True
            H09701.ReadOnly = True
            H09801.ReadOnly = True
            H09901.ReadOnly = True
            H10001.ReadOnly = True
            H01001.ReadOnly = True
            H13101.ReadOnly = True
            H13201.ReadOnly = True
            H13301.ReadOnly = True
            H13401.ReadOnly = True
            H13501.ReadOnly = True
            H13601.ReadOnly = True
            H13701.ReadOnly = True
            H13801.ReadOnly = True
            H13901.ReadOnly = True
            H14001.ReadOnly = True
            H09102.ReadOnly = True
            H09202.ReadOnly = True
            H09302.ReadOnly = True
            H09402.ReadOnly = True
            H09502.ReadOnly = True
            H09602.ReadOnly = True
            H09702.ReadOnly = True
            H09802.ReadOnly = True
            H09902.ReadOnly = True
            H10002.ReadOnly = True
            H01002.ReadOnly = True
            H13102.ReadOnly = True
            H13202.ReadOnly = True
            H13302.ReadOnly = True
            H13402.ReadOnly = True
            H13502.ReadOnly = True
            H13602.ReadOnly = True
            H13702.ReadOnly = True
            H13802.ReadOnly = True
            H13902.ReadOnly = True
            H14002.ReadOnly = True
            H09103.ReadOnly = True
            H09203.ReadOnly = True
            H09303.ReadOnly = True
            H09403.ReadOnly = True
            H09503.ReadOnly = True
            H09603.ReadOnly = True
            H09703.ReadOnly = True
            H09803.ReadOnly = True
            H09903.ReadOnly = True
            H10003.ReadOnly = True
            H01003.ReadOnly = True
            H13103.ReadOnly = True
            H13203.ReadOnly = True
            H13303.ReadOnly = True
            H13403.ReadOnly = True
            H13503.ReadOnly = True
            H13603.ReadOnly = True
            H13703.ReadOnly = True
            H13803.ReadOnly = True
            H13903.ReadOnly = True
            H14003.ReadOnly = True
            H09104.ReadOnly = True
            H09204.ReadOnly = True
            H09304.ReadOnly = True
            H09404.ReadOnly = True
            H09504.ReadOnly = True
            H09604.ReadOnly = True
            H09704.ReadOnly = True
            H09804.ReadOnly = True
            H09904.ReadOnly = True
            H10004.ReadOnly = True
            H01004.ReadOnly = True
            H13104.ReadOnly = True
            H13204.ReadOnly = True
            H13304.ReadOnly = True
            H13404.ReadOnly = True
            H13504.ReadOnly = True
            H13604.ReadOnly = True
            H13704.ReadOnly = True
            H13804.ReadOnly = True
            H13904.ReadOnly = True
            H14004.ReadOnly = True
            H091I.ReadOnly = True
            H092I.ReadOnly = True
            H093I.ReadOnly = True
            H094I.ReadOnly = True
            H095I.ReadOnly = True
            H096I.ReadOnly = True
            H097I.ReadOnly = True
            H098I.ReadOnly = True
            H099I.ReadOnly = True
            H100I.ReadOnly = True
            H131I.ReadOnly = True
            H132I.ReadOnly = True
            H133I.ReadOnly = True
            H134I.ReadOnly = True
            H135I.ReadOnly = True
            H136I.ReadOnly = True
            H137I.ReadOnly = True
            H138I.ReadOnly = True
            H139I.ReadOnly = True
            H140I.ReadOnly = True
            ' Selecting the whole content on focus lets a typed value replace the cell at once;
            ' this list covers the same cells as the read-only list above.
            H09101.Attributes.Add("onfocus", "this.select();")
            H09201.Attributes.Add("onfocus", "this.select();")
            H09301.Attributes.Add("onfocus", "this.select();")
            H09401.Attributes.Add("onfocus", "this.select();")
            H09501.Attributes.Add("onfocus", "this.select();")
            H09601.Attributes.Add("onfocus", "this.select();")
            H09701.Attributes.Add("onfocus", "this.select();")
            H09801.Attributes.Add("onfocus", "this.select();")
            H09901.Attributes.Add("onfocus", "this.select();")
            H10001.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H13101.Attributes.Add("onfocus", "this.select();")
            H13201.Attributes.Add("onfocus", "this.select();")
            H13301.Attributes.Add("onfocus", "this.select();")
            H13401.Attributes.Add("onfocus", "this.select();")
            H13501.Attributes.Add("onfocus", "this.select();")
            H13601.Attributes.Add("onfocus", "this.select();")
            H13701.Attributes.Add("onfocus", "this.select();")
            H13801.Attributes.Add("onfocus", "this.select();")
            H13901.Attributes.Add("onfocus", "this.select();")
            H14001.Attributes.Add("onfocus", "this.select();")
            H09102.Attributes.Add("onfocus", "this.select();")
            H09202.Attributes.Add("onfocus", "this.select();")
            H09302.Attributes.Add("onfocus", "this.select();")
            H09402.Attributes.Add("onfocus", "this.select();")
            H09502.Attributes.Add("onfocus", "this.select();")
            H09602.Attributes.Add("onfocus", "this.select();")
            H09702.Attributes.Add("onfocus", "this.select();")
            H09802.Attributes.Add("onfocus", "this.select();")
            H09902.Attributes.Add("onfocus", "this.select();")
            H10002.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H13102.Attributes.Add("onfocus", "this.select();")
            H13202.Attributes.Add("onfocus", "this.select();")
            H13302.Attributes.Add("onfocus", "this.select();")
            H13402.Attributes.Add("onfocus", "this.select();")
            H13502.Attributes.Add("onfocus", "this.select();")
            H13602.Attributes.Add("onfocus", "this.select();")
            H13702.Attributes.Add("onfocus", "this.select();")
            H13802.Attributes.Add("onfocus", "this.select();")
            H13902.Attributes.Add("onfocus", "this.select();")
            H14002.Attributes.Add("onfocus", "this.select();")
            H09103.Attributes.Add("onfocus", "this.select();")
            H09203.Attributes.Add("onfocus", "this.select();")
            H09303.Attributes.Add("onfocus", "this.select();")
            H09403.Attributes.Add("onfocus", "this.select();")
            H09503.Attributes.Add("onfocus", "this.select();")
            H09603.Attributes.Add("onfocus", "this.select();")
            H09703.Attributes.Add("onfocus", "this.select();")
            H09803.Attributes.Add("onfocus", "this.select();")
            H09903.Attributes.Add("onfocus", "this.select();")
            H10003.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H13103.Attributes.Add("onfocus", "this.select();")
            H13203.Attributes.Add("onfocus", "this.select();")
            H13303.Attributes.Add("onfocus", "this.select();")
            H13403.Attributes.Add("onfocus", "this.select();")
            H13503.Attributes.Add("onfocus", "this.select();")
            H13603.Attributes.Add("onfocus", "this.select();")
            H13703.Attributes.Add("onfocus", "this.select();")
            H13803.Attributes.Add("onfocus", "this.select();")
            H13903.Attributes.Add("onfocus", "this.select();")
            H14003.Attributes.Add("onfocus", "this.select();")
            H09104.Attributes.Add("onfocus", "this.select();")
            H09204.Attributes.Add("onfocus", "this.select();")
            H09304.Attributes.Add("onfocus", "this.select();")
            H09404.Attributes.Add("onfocus", "this.select();")
            H09504.Attributes.Add("onfocus", "this.select();")
            H09604.Attributes.Add("onfocus", "this.select();")
            H09704.Attributes.Add("onfocus", "this.select();")
            H09804.Attributes.Add("onfocus", "this.select();")
            H09904.Attributes.Add("onfocus", "this.select();")
            H10004.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H13104.Attributes.Add("onfocus", "this.select();")
            H13204.Attributes.Add("onfocus", "this.select();")
            H13304.Attributes.Add("onfocus", "this.select();")
            H13404.Attributes.Add("onfocus", "this.select();")
            H13504.Attributes.Add("onfocus", "this.select();")
            H13604.Attributes.Add("onfocus", "this.select();")
            H13704.Attributes.Add("onfocus", "this.select();")
            H13804.Attributes.Add("onfocus", "this.select();")
            H13904.Attributes.Add("onfocus", "this.select();")
            H14004.Attributes.Add("onfocus", "this.select();")
            H091I.Attributes.Add("onfocus", "this.select();")
            H092I.Attributes.Add("onfocus", "this.select();")
            H093I.Attributes.Add("onfocus", "this.select();")
            H094I.Attributes.Add("onfocus", "this.select();")
            H095I.Attributes.Add("onfocus", "this.select();")
            H096I.Attributes.Add("onfocus", "this.select();")
            H097I.Attributes.Add("onfocus", "this.select();")
            H098I.Attributes.Add("onfocus", "this.select();")
            H099I.Attributes.Add("onfocus", "this.select();")
            H100I.Attributes.Add("onfocus", "this.select();")
            H131I.Attributes.Add("onfocus", "this.select();")
            H132I.Attributes.Add("onfocus", "this.select();")
            H133I.Attributes.Add("onfocus", "this.select();")
            H134I.Attributes.Add("onfocus", "this.select();")
            H135I.Attributes.Add("onfocus", "this.select();")
            H136I.Attributes.Add("onfocus", "this.select();")
            H137I.Attributes.Add("onfocus", "this.select();")
            H138I.Attributes.Add("onfocus", "this.select();")
            H139I.Attributes.Add("onfocus", "this.select();")
            H140I.Attributes.Add("onfocus", "this.select();")
            ' NENDO was hidden above but still receives the year date as text, so the value is
            ' carried in the rendered page.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' The heading joins the string returned by cm.GetWareki for gﾈﾝﾄﾞ with a fixed title
            ' text.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(介護分･不均一賦課)"
            ' The codes are padded to two and three digits, e.g. 7 becomes "07" and 5 becomes
            ' "005". These texts then go unquoted into the filter strings below, as in "HCD =
            ' 005".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
            'データセット
            Call Data_Set()
            '初期フォーカス
            For Each Frm As Object In Page.Controls
                For Each ID As Object In Frm.Controls
                    ' The exact type name is compared, so controls derived from TextBox do not
                    ' match.
                    If ID.GetType.ToString() = "System.Web.UI.WebControls.TextBox" Then
                        If ID.Visible = True And ID.ReadOnly = False Then
                            ID.Focus()
                            Exit For
                        End If
                    End If
                Next ID
            Next Frm
        End If
    End Sub
    ''' <summary>
    ''' Opens its own connection, runs the select query, hands the first row to Gamen_Set and
    ''' disconnects. It returns True even when no row exists, leaving the controls as rendered.
    ''' After an error it returns False and shows the message through JMsgBox.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim dbReader As OdbcDataReader = Nothing
        Dim SQLcmd As String = ""
        Dim db As New OdbcDbIf
        Data_Set = False
        SQLcmd = Sql_Select_Set()
        Try
            ' The connection opened here is closed on both the success and the error path below,
            ' unlike the overload that works on the caller's connection.
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            dbReader = db.ExecuteSql2(SQLcmd, -1)
            ' Only the first row is read; any further rows are ignored.
            If dbReader.HasRows Then
                dbReader.Read()
                Gamen_Set(dbReader)
            End If
            db.Disconnect()
            dbReader.Dispose()
            Data_Set = True
        Catch ex As Exception
            ' The reader is still Nothing when Connect or ExecuteSql2 failed, hence the guard
            ' before disposing it.
            If dbReader IsNot Nothing Then dbReader.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Same read on a connection owned by the caller, which this method leaves open. Failures are
    ''' logged with the client address, browser, user id, page and method name, then rethrown so the
    ''' caller handles them.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim dbReader As OdbcDataReader = Nothing
        Dim SQLcmd As String = ""
        Data_Set = False
        ' The method name is captured up front for the error log line.
        Dim Current_Method As String = MethodBase.GetCurrentMethod().Name
        SQLcmd = Sql_Select_Set()                                                               'SQL文の取得
        Try
            dbReader = db.ExecuteSql2(SQLcmd, -1)                                           'SQL文の実行
            If dbReader.HasRows Then
                dbReader.Read()
                Gamen_Set(dbReader)
            End If
            dbReader.Dispose()
            Data_Set = True
        Catch ex As Exception
            Dim strHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strHostAddress, strBrowser, guserid, "基023F4画", Current_Method, ex.Source, ex.Message))
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Stamps a new timestamp into gupdchk(0), then runs two update statements in order on the
    ''' caller's connection. A zero result from either is treated as another user having processed
    ''' the data first and is raised as an exception telling the user to go back to the menu. Slots
    ''' 1 and 2 and the session entry are updated only after both statements succeed.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim SQLcmd As String = ""
        Data_Update = False
        Dim Current_Method As String = MethodBase.GetCurrentMethod().Name

        Dim dNow As Date = Date.Now
        ' The stamp is "yyyy/MM/dd HH:mm:ss" (19 characters) followed by the unpadded millisecond
        ' count.
        gupdchk(0) = dNow.ToString("yyyy/MM/dd HH:mm:ss") & dNow.Millisecond
        ' Keeping 20 characters leaves only the first millisecond digit: 123 ms adds "123" and the
        ' cut keeps "1", while 7 ms keeps "7". At least one digit always follows the 19-character
        ' stamp, so the cut never runs past the end.
        gupdchk(0) = gupdchk(0).Substring(0, 20)
        Try
            SQLcmd = Sql_Update_Set_01()                                                        'SQL文の取得
            ' The second statement runs only after the first one returned non-zero.
            If db.ExecuteSql5(SQLcmd, -1) = 0 Then                                              'SQL文の実行
                Throw (New Exception("他のユーザが処理しました。メニューに戻ってください。"))
            End If
            SQLcmd = Sql_Update_Set_02()                                                        'SQL文の取得
            If db.ExecuteSql5(SQLcmd, -1) = 0 Then                                              'SQL文の実行
                Throw (New Exception("他のユーザが処理しました。メニューに戻ってください。"))
            End If
            ' Slots 1 and 2 take the same new stamp so all three entries agree before the array
            ' goes back to the session.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            Session("UpdChk") = gupdchk
            Data_Update = True
        Catch ex As Exception
            Dim strHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim strBrowser As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, strHostAddress, strBrowser, guserid, "基023F4画", Current_Method, ex.Source, ex.Message))
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Clears 24 marker labels, runs the check object's steps in a fixed order, then tests 24 codes
    ''' with Cc.Exist. Each hit sets "ERR" on its marker, and the first hit picks the cell to focus.
    ''' The function returns True whether or not any marker was set; it returns False only when an
    ''' exception occurs, which is shown through JMsgBox.
    ''' </summary>
    Private Function Data_Check() As Boolean
        Dim Cc As New ClsCheck
        Data_Check = False
        Cc.Open()
        ' The check object receives the same key values that this page read from the session.
        Cc.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        Cc.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        Cc.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
        Cc.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
        Cc.gdiv = gdiv
        Dim FCs As TextBox = Nothing
        Try
            ' Markers are cleared first so a cell that now passes loses the "ERR" left by an
            ' earlier check.
            K091MK.Text = ""
            K091AMK.Text = ""
            K091BMK.Text = ""
            K091CMK.Text = ""
            K092MK.Text = ""
            K092AMK.Text = ""
            K092BMK.Text = ""
            K092CMK.Text = ""
            K094MK.Text = ""
            K094AMK.Text = ""
            K094BMK.Text = ""
            K094CMK.Text = ""
            K095MK.Text = ""
            K095AMK.Text = ""
            K095BMK.Text = ""
            K095CMK.Text = ""
            K097MK.Text = ""
            K097AMK.Text = ""
            K097BMK.Text = ""
            K097CMK.Text = ""
            K098MK.Text = ""
            K098AMK.Text = ""
            K098BMK.Text = ""
            K098CMK.Text = ""
            FCs = Nothing
            Cc.ERRW削()
            Cc.基023F4CHK3(0)
            Cc.基023F4CHK4(0)
            Cc.基023F4CHK5(0)
            Cc.ERR作(50)
            ' エラー ****************************************
            If Cc.Exist(1, "K1F4127", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K091MK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09101
            End If
            If Cc.Exist(1, "K1F4129", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K091AMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09102
            End If
            If Cc.Exist(1, "K1F4131", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K091BMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09103
            End If
            If Cc.Exist(1, "K1F4133", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K091CMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09104
            End If
            If Cc.Exist(1, "K1F4141", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K092MK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09201
            End If
            If Cc.Exist(1, "K1F4145", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K092AMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09202
            End If
            If Cc.Exist(1, "K1F4149", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K092BMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09203
            End If
            If Cc.Exist(1, "K1F4153", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K092CMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09204
            End If
            If Cc.Exist(1, "K1F4169", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094MK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09401
            End If
            If Cc.Exist(1, "K1F4171", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094AMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09402
            End If
            If Cc.Exist(1, "K1F4173", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094BMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09403
            End If
            If Cc.Exist(1, "K1F4175", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K094CMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09404
            End If
            If Cc.Exist(1, "K1F4183", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095MK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09501
            End If
            If Cc.Exist(1, "K1F4187", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095AMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09502
            End If
            If Cc.Exist(1, "K1F4191", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095BMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09503
            End If
            If Cc.Exist(1, "K1F4195", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K095CMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09504
            End If
            If Cc.Exist(1, "K1F4211", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K097MK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09701
            End If
            If Cc.Exist(1, "K1F4213", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K097AMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09702
            End If
            If Cc.Exist(1, "K1F4215", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K097BMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09703
            End If
            If Cc.Exist(1, "K1F4217", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K097CMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09704
            End If
            If Cc.Exist(1, "K1F4225", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K098MK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09801
            End If
            If Cc.Exist(1, "K1F4229", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K098AMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09802
            End If
            If Cc.Exist(1, "K1F4233", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K098BMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09803
            End If
            If Cc.Exist(1, "K1F4237", "CHERR", "ERRCD", "正誤='×' ") = True Then
                K098CMK.Text = "ERR"
                If FCs Is Nothing Then FCs = H09804
            End If
            ' Focus is moved only when at least one test hit; otherwise no Focus call is made
            ' here.
            If Not FCs Is Nothing Then
                FCs.Focus()
            End If
            ' ***************************************************
            pm.gskbn1 = "K"
            Session("Param") = pm
            ' The print window is opened on every run that gets this far, whether or not any cell
            ' was marked.
            Call Window_Open("KPRINT.aspx?P=ERR1", "エラー印刷")
            Return True
        Catch ex As Exception
            JMsgBox("Data_Check", ex.Message)
            ' Exit Function leaves the result at its initial False, and the Finally block still
            ' runs.
            Exit Function
        Finally
            ' Close runs on both the success and the error path, matching the Open call made
            ' before the Try.
            Cc.Close()
        End Try
    End Function

End Class
