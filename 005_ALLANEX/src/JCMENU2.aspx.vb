Imports System.Text
Imports System.Web
Imports Microsoft.VisualBasic
Imports System.Data.Odbc
Imports System.Web.UI
Imports System.Drawing

''' <summary>
''' A menu page for one survey that takes its working parameters from a one-shot cookie or from
''' Session("Param"), and shows the prefecture, insurer and fiscal-year header. It enables its print
''' button and its batch button from flags read from the database. Page_Load restores the parameters
''' and the saved MenuF state, reads an optional lock, then calls Prs_有無Set, Prs_状況Set and
''' Prs_ボタンCtrl in that order, because the button logic reads the g有無f1 array that Prs_有無Set fills.
''' Each action handler first saves the chosen mode and the multi-insurer choice through Prs_処理Ctrl
''' into Session("JCMENU2") and Session("Param"). It then opens a popup or redirects, so the next
''' page and the return trip see that choice. The lock from SysLock_Get hides the data input/output
''' button.
''' </summary>
Public Class JCMENU2
    Inherits System.Web.UI.Page

    Dim guserid As String                    'ユーザーID
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                  '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                     '保険者番号
    Dim gﾈﾝｹﾞﾂ As Date                  '年月
    Dim gﾈﾝﾄﾞ As Date                   '年度
    Dim gdiv As Integer                  '処理区分
    Dim gklpara As String = ""
    Dim gken As String = ""              '国保連請求有無
    Dim ggap As String = ""
    Dim gmenu As String
    Dim gopt3 As String = ""
    Dim gLock As Integer = 0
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
    ''' <summary>
    ''' Working copy of the parameter struct that is shared with other pages through
    ''' Session("Param"); Page_Load replaces it with the session copy on every request.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct
    Const StHcd全 As Integer = 1                '開始保険者番号
    Const EdHcd全 As Integer = 887              '終了保険者番号
    Const StHcd市 As Integer = 1                '開始保険者番号
    Const EdHcd市 As Integer = 299              '終了保険者番号
    Const StHcd組 As Integer = 300              '開始保険者番号
    Const EdHcd組 As Integer = 887              '終了保険者番号
    ''' <summary>
    ''' Availability flags indexed in parallel with ButtonCtlIdTbl, so a 1 at index i enables the
    ''' button named at ButtonCtlIdTbl(i); Prs_有無Set sets only index 1, and Prs_ボタンCtrlFk sets
    ''' indexes 1 to 30.
    ''' </summary>
    Dim g有無f1(30) As Integer '有無表１
    ''' <summary>
    ''' Index 1 records that a status row was considered and index 2 whether it is complete;
    ''' Prs_状況Set sets both on every call.
    ''' </summary>
    Dim g状況f(10) As Integer '状況ファイルフラグ
    ''' <summary>
    ''' Menu state that persists across postbacks and redirects in Session("JCMENU2"): mode (処理F),
    ''' multi-insurer (複保F) and a one-time restore flag (再設F).
    ''' </summary>
    Dim Mn As ClsCommon.MenuF = New ClsCommon.MenuF
    ''' <summary>
    ''' Button IDs addressed by index, 31 entries to match g有無f1; only index 1 names a control
    ''' (Y01B), and every loop over it skips the empty entries.
    ''' </summary>
    Private ButtonCtlIdTbl As String() = {
        "", "Y01B", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "",
        "", "", "", "", "", "", "", "", "", "",
        ""}

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The cookie is present only when another menu hands over a comma-separated list:
            ' user, prefecture, insurer, month, year, division, gken, ggap, DB number, with an
            ' optional 13th field for gopt3.
            If Not Request.Cookies("klparam") Is Nothing Then
                Dim pklParam As String
                Dim keywords As String()
                Dim pcnt As Integer

                pklParam = ClsCommon2.引数確認(Request.Cookies("klparam").Value)

                keywords = pklParam.Split(New Char() {","c})
                pcnt = keywords.Length
                ' A list with fewer than 9 fields is ignored entirely, which leaves the cookie in
                ' place and falls back to whatever is already in the session.
                If pcnt >= 9 Then
                    Dim strDBNO As Integer = 0
                    ' An empty user field skips the parsing but still stores a struct built from
                    ' the default field values.
                    If keywords(0) = Nothing Then
                    Else
                        guserid = keywords(0)
                        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = CType(keywords(1), Integer)                  '都道府県番号
                        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CType(keywords(2), Integer)                     '保険者番号
                        ' A field that does not convert throws an InvalidCastException, which the
                        ' outer Catch reports as an alert.
                        gﾈﾝｹﾞﾂ = CType(keywords(3), DateTime)                  'システム日付の設定
                        gﾈﾝﾄﾞ = CType(keywords(4), DateTime)                   'システム日付の設定
                        gdiv = CType(keywords(5), Integer)               'データ区分
                        gken = keywords(6)
                        ggap = keywords(7)
                        strDBNO = CType(keywords(8), Integer)
                        If keywords.Length > 12 Then gopt3 = keywords(12)
                    End If


                    ' Expiring the cookie makes the handover one-shot, so a reload reads the
                    ' session instead of re-applying stale parameters.
                    Response.Cookies("klparam").Value = Nothing
                    Response.Cookies("klparam").Expires = DateTime.Now.AddDays(-60)

                    pm.gklpara = pklParam
                    pm.guserid = guserid
                    pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
                    pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
                    pm.gﾈﾝｹﾞﾂ = gﾈﾝｹﾞﾂ
                    pm.gﾈﾝﾄﾞ = gﾈﾝﾄﾞ
                    pm.gdiv = gdiv
                    ' The menu return fields are still unset at this point, so the stored struct
                    ' carries Nothing for them.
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

                    ' For example, DB number 7 gives the DSN name "kl007".
                    Session("DSN") = "kl" + strDBNO.ToString("d3")

                End If
            End If

            ' A missing session is treated as a timeout: it is logged and the user is redirected
            ' to login. Response.Redirect raises ThreadAbortException, which the first Catch
            ' swallows silently.
            If Session("Param") Is Nothing Then
                Dim userHostAddress As String = HttpContext.Current.Request.UserHostAddress 'ユーザーIP
                Dim mozilla As String = Request.Browser.Browser() + Request.Browser.Version()
                Dim pid As String = guserid
                Dim usr As String
                If Session("USERID") IsNot Nothing Then
                    pid = Session("USERID")
                End If
                usr = "USERIP=" + userHostAddress + " BROWSER=" + mozilla + " SSID=" + Session.SessionID + " USER=" + pid
                cm.LogWrite(usr + " JCMENU2" + "_timeout")
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                pm = CType(Session("Param"), ClsCommon.Param_Struct)
            End If

            ' From here on the session copy is the only source, whichever path filled it.
            gklpara = pm.gklpara
            guserid = pm.guserid                        'ユーザーＩＤ
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ              '都道府県番号
            ' Insurer 0 means "use the first insurer of the prefecture"; GetTopHcd returns -1 when
            ' it finds none. The change lives only in pm until a handler writes Session("Param").
            If pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = 0 Then
                pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = GetTopHcd()
            End If
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ                 '保険者番号
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                          'システム日付の設定
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                              'システム日付の設定
            gdiv = pm.gdiv
            gken = pm.gken                                  '国保連請求有無
            ggap = pm.ggap
            gopt3 = pm.gopt3                                  '職員用メニュー表示用
            gmenu = pm.gmenu
            '国保連提示処理管理からの復帰用
            gikbn1 = pm.gikbn1
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3
            gikbn1 = pm.gikbn1
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3
            gskbn1 = pm.gskbn1
            gskbn2 = pm.gskbn2
            gskbn3 = pm.gskbn3

            ' Header text, read-only settings and select-on-focus are set on the first request
            ' only; ViewState keeps them on postbacks.
            If Not IsPostBack Then
                NENDO.ReadOnly = True
                TNAME.ReadOnly = True
                HNAME.ReadOnly = True
                状況1.ReadOnly = True
                状況2.ReadOnly = True
                矢01.ReadOnly = True
                NENDO.Attributes.Add("onfocus", "this.select();")
                TNAME.Attributes.Add("onfocus", "this.select();")
                HNAME.Attributes.Add("onfocus", "this.select();")
                HCD.Attributes.Add("onfocus", "this.select();")
                状況1.Attributes.Add("onfocus", "this.select();")
                矢01.Attributes.Add("onfocus", "this.select();")
                状況2.Attributes.Add("onfocus", "this.select();")

                ' For example, prefecture 3 shows as "03" and insurer 12 as "012"; the same text
                ' feeds the name lookups.
                TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
                HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
                TNAME.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
                HNAME.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
                ' For exactly 2019/01/01 the era label is built from the date five months later
                ' (2019/06/01); every other year date is converted as it stands.
                If gﾈﾝﾄﾞ = CType("2019/01/01", Date) Then
                    NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
                Else
                    NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
                End If
                ' The multi-insurer checkbox and its setting button exist only when gken is "1".
                If gken = "1" Then
                    複保.Visible = True
                    複数保険者設定.Visible = True
                Else
                    複保.Visible = False
                    複数保険者設定.Visible = False
                End If
                状況1.Text = "入 力 処 理"
                状況2.Text = "当年度処理完了"

                処理1.Checked = True
                処理1.AutoPostBack = True
                処理2.AutoPostBack = True

                印刷日時.ForeColor = Color.Black

                'メニューＦがクリアされる対策
                Dim db As New OdbcDbIf
                ' Runs on each first load of the page and sets SYSTEM to 1 for every row of 運用環境.
                db.Connect("kokuho", "kokuho", "kokuho", -1)
                db.ExecuteSql("UPDATE 運用環境 SET SYSTEM = 1;", -1)
                db.Disconnect()
                一括処理.Visible = False 'メニューに変更
            End If
            ' The first visit creates default state: mode 1, no multi-insurer, nothing to restore.
            If Session("JCMENU2") Is Nothing Then
                Mn.処理F = 1
                Mn.県計F = 0
                Mn.複保F = 0
                Mn.継続F = ""
                Mn.再設F = 0
                Session("JCMENU2") = Mn
            Else
                Mn = CType(Session("JCMENU2"), ClsCommon.MenuF)
                ' 再設F is 1 only after 複数保険者設定_Click, so the mode and the checkbox are restored
                ' once on return and the flag is then cleared.
                If Mn.再設F = 1 Then
                    Select Case Mn.処理F
                        Case 1
                            処理1.Checked = True
                            処理2.Checked = False
                        Case 2
                            処理1.Checked = False
                            処理2.Checked = True
                    End Select

                    If Mn.複保F = 1 Then
                        複保.Checked = True
                    Else
                        複保.Checked = False
                    End If
                End If
                Mn.再設F = 0
                Session("JCMENU2") = Mn
            End If
            ' The lock is looked up only for gopt3 "1" or "2"; otherwise gLock stays 0 and データ入出力
            ' stays visible.
            If gopt3 = "1" Or gopt3 = "2" Then
                gLock = SysLock_Get()
            End If
            ' The order is required: the flags from Prs_有無Set drive the button enabling in
            ' Prs_ボタンCtrl.
            Prs_有無Set()
            Prs_状況Set()
            Prs_ボタンCtrl()
        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            ' Any other failure is logged and shown as a browser alert rather than an error page.
            LogWrite("JCMENU2", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox(String.Format("{0}_{1}", "JCMENU2", System.Reflection.MethodBase.GetCurrentMethod().Name), ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Registers a popup script under a random key from 0 to 99998, so two calls in one request
    ''' normally get distinct keys; a repeated key would drop the second script.
    ''' </summary>
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        Dim rand As New Random()
        ClientScript.RegisterStartupScript(Me.GetType, "Key" + rand.Next(99999).ToString("00000"), "<script type='text/javascript'>window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750')</script>")
    End Sub
    ''' <summary>
    ''' Strips line breaks and both quote kinds from the detail text so it cannot end the JavaScript
    ''' string literal early; pMsg1 is inserted unchanged.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim strScript As String

        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "")
        pMsg2 = pMsg2.Replace("'", "")
        pMsg2 = pMsg2.Replace("""", "")

        strScript = "<script language=javascript>"
        strScript += "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        strScript += "<" & "/script>"

        ' Writes straight to the response, so the script is emitted ahead of the page markup.
        Response.Write(strScript)
    End Sub
    ''' <summary>
    ''' Clears all flags, then reads the availability row for this year, prefecture and insurer with
    ''' div=3. Only FLG01 is consulted, and it sets flag 1 and the 有/無 label (blue or red).
    ''' </summary>
    Private Sub Prs_有無Set()
        Dim db As OdbcDbIf = New OdbcDbIf
        Dim dbReader As OdbcDataReader = Nothing
        Dim strsql As New StringBuilder
        Dim flg_DBCon As Boolean = False

        strsql.Append("SELECT * FROM 月年有無表 ")
        strsql.Append(String.Format("WHERE nendo ='{0}' AND tcd={1} AND hcd={2} AND div=3", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
        strsql.Append(";")

        For i = 0 To g有無f1.Length - 1
            g有無f1(i) = 0
        Next

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            flg_DBCon = True
            dbReader = db.ExecuteSql2(strsql.ToString, -1)
            If dbReader.HasRows Then
                g有無f1(1) = CType(dbReader("FLG01"), Integer)

                有無Y01B.Text = CType(IIf(dbReader("FLG01") = 1, "有", "無"), String)
                有無Y01B.ForeColor = CType(IIf(dbReader("FLG01") = 1, Color.Blue, Color.Red), Color)
            Else
                g有無f1(1) = 0

                有無Y01B.Text = "無"
                有無Y01B.ForeColor = Color.Red
            End If

        Catch ex As Exception
            LogWrite("JCMENU2", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            ' Rethrown so that Page_Load or HCD_TextChanged reports it.
            Throw ex
        Finally
            If flg_DBCon Then
                db.Disconnect()
            End If
            If dbReader IsNot Nothing Then dbReader.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads this insurer's 'T' status row to show the last print date and colors the two status
    ''' labels and the arrow. A missing row is shown the same as an incomplete one.
    ''' </summary>
    Private Sub Prs_状況Set()
        Dim db As OdbcDbIf = New OdbcDbIf
        Dim dbReader As OdbcDataReader = Nothing
        Dim strsql As New StringBuilder
        Dim flg_DBCon As Boolean = False

        strsql.Append("SELECT * FROM 状況f ")
        strsql.Append(String.Format("WHERE nendo ='{0}' AND tcd={1} AND hcd={2} AND div='T'", gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ))
        strsql.Append(";")

        印刷日時.Text = String.Empty

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            flg_DBCon = True
            dbReader = db.ExecuteSql2(strsql.ToString, -1)
            If dbReader.HasRows Then
                ' For example, a print date of March 5 with time 10:20:00 shows the era year, then
                ' "年3月5日 10:20:00".
                If IsDate(dbReader("印刷日付")) Then
                    印刷日時.Text = cm.GetWareki(Format(dbReader("印刷日付"), "yyyyMMdd")) & "年" & Format(dbReader("印刷日付"), "M月d日 ") & dbReader("印刷時間").ToString
                End If
                ' The row counts as complete only when the seven step flags add up to exactly 7;
                ' complete highlights 状況2 with ▼, anything else highlights 状況1 with ▽.
                If dbReader("前処理F") + dbReader("画面F") + dbReader("更新F") + dbReader("ﾁｪｯｸF") + dbReader("印刷F") + dbReader("ﾌﾛｯﾋﾟｨF") + dbReader("完了f") = 7 Then
                    状況1.BackColor = Color.FromArgb(255, 237, 169)
                    状況2.BackColor = Color.FromArgb(135, 206, 235)
                    状況1.ForeColor = Color.FromArgb(128, 0, 0)
                    状況2.ForeColor = Color.FromArgb(0, 0, 255)
                    矢01.BackColor = Color.FromArgb(255, 237, 169)
                    矢01.ForeColor = Color.FromArgb(128, 0, 0)
                    矢01.Text = "▼"
                    g状況f(1) = 1 '状況ファイル有無
                    g状況f(2) = 1 '状況ファイル処理完了区分
                Else
                    状況1.BackColor = Color.FromArgb(135, 206, 235)
                    状況2.BackColor = Color.FromArgb(255, 237, 169)
                    状況1.ForeColor = Color.FromArgb(0, 0, 255)
                    状況2.ForeColor = Color.FromArgb(0, 128, 0)
                    矢01.BackColor = Color.FromArgb(255, 237, 169)
                    矢01.ForeColor = Color.FromArgb(0, 128, 0)
                    矢01.Text = "▽"
                    g状況f(1) = 1 '状況ファイル有無
                    g状況f(2) = 0 '状況ファイル処理完了区分
                End If
            Else
                状況1.BackColor = Color.FromArgb(135, 206, 235)
                状況2.BackColor = Color.FromArgb(255, 237, 169)
                状況1.ForeColor = Color.FromArgb(0, 0, 255)
                状況2.ForeColor = Color.FromArgb(0, 128, 0)
                矢01.BackColor = Color.FromArgb(255, 237, 169)
                矢01.ForeColor = Color.FromArgb(0, 128, 0)
                矢01.Text = "▽"
                g状況f(1) = 1 '状況ファイル有無
                g状況f(2) = 0 '状況ファイル処理完了区分
            End If

        Catch ex As Exception
            LogWrite("JCMENU2", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        Finally
            If flg_DBCon Then
                db.Disconnect()
            End If
            If dbReader IsNot Nothing Then dbReader.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Starts from everything disabled and resets the batch confirm. Multi-insurer mode takes its
    ''' own path and returns early; otherwise buttons are enabled per mode, and the lock decides the
    ''' visibility of データ入出力.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()
        Dim ctl_idx As Integer = 0

        Prs_ボタンCtrlOff()
        Prs_ClientCtrl()

        ' HCD is blank after multi-insurer mode cleared it, so the current insurer and its name
        ' are put back.
        If HCD.Text = "" Then                                               '郡市タイトル処理後表示
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNAME.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
        End If
        If 複保.Checked Then
            Prs_ボタンCtrlFk()
            Exit Sub
        End If

        HCD.Enabled = True
        HCD.BackColor = Color.White
        複数保険者設定.Enabled = False
        複数保険者設定.ForeColor = Color.Gray
        If HCD.Text = "" Then                                               '郡市タイトル処理後表示
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNAME.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
        End If

        ' In mode 1 a button is enabled only when its flag is 1. For example, g有無f1(1)=1 enables
        ' ButtonCtlIdTbl(1), "Y01B". The batch button is enabled when any flag is 1.
        If 処理1.Checked Then
            '１処理が可能かチェック
            If (From vl In g有無f1 Where vl = 1).Count > 0 Then
                ctl_idx = 0
                For Each vl In g有無f1
                    If Not String.IsNullOrEmpty(ButtonCtlIdTbl(ctl_idx)) And vl = 1 Then
                        With CType(Me.Page.FindControl(ButtonCtlIdTbl(ctl_idx)), Web.UI.WebControls.Button)
                            .Enabled = True
                            .ForeColor = Color.Black
                        End With
                    End If
                    ctl_idx += 1
                Next

                一括処理.Enabled = True
                一括処理.ForeColor = Color.Navy
            End If
        End If

        ' In mode 2 every named button is enabled regardless of the flags.
        If 処理2.Checked Then
            For Each str As String In (From vl In ButtonCtlIdTbl Where Not String.IsNullOrEmpty(vl))
                With CType(Me.Page.FindControl(str), Web.UI.WebControls.Button)
                    .Enabled = True
                    .ForeColor = Color.Black
                End With
            Next
        End If

        ' A lock of 1 hides データ入出力 in both single and multi-insurer modes.
        If gLock = 1 Then
            データ入出力.Visible = False
        Else
            データ入出力.Visible = True
        End If

    End Sub
    '複数保険者処理
    Private Sub Prs_ボタンCtrlFk()
        複数保険者設定.Enabled = True
        複数保険者設定.ForeColor = Color.Green
        ' The insurer box is disabled and cleared while multiple insurers are chosen; Prs_ボタンCtrl
        ' refills it when the checkbox is unchecked.
        HCD.Enabled = False
        HCD.BackColor = Color.FromArgb(255, 255, 192)
        HCD.Text = ""
        HNAME.Text = "複数保険者処理"
        印刷日時.Text = ""

        '処理ありにしてコントロールを有効にする
        For i = 1 To 30
            ' Marks all flags available so the enabling below does not depend on any one insurer.
            ' The batch button was disabled by Prs_ボタンCtrlOff and stays disabled in this mode.
            g有無f1(i) = 1
        Next

        For Each str As String In (From vl In ButtonCtlIdTbl Where Not String.IsNullOrEmpty(vl))
            With CType(Me.Page.FindControl(str), Web.UI.WebControls.Button)
                .Enabled = True
                .ForeColor = Color.Black
            End With
        Next

        If gLock = 1 Then
            データ入出力.Visible = False
        Else
            データ入出力.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Resets every named button and the batch button to disabled and gray before the mode logic
    ''' re-enables some of them.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOff()
        For Each str As String In (From vl In ButtonCtlIdTbl Where Not String.IsNullOrEmpty(vl))
            With CType(Me.Page.FindControl(str), Web.UI.WebControls.Button)
                .Enabled = False
                .ForeColor = Color.Gray
            End With
        Next
        一括処理.Enabled = False
        一括処理.ForeColor = Color.Gray
    End Sub
    ''' <summary>
    ''' Saves the current mode and checkbox into Mn and pm before leaving the page. Clearing 再設F
    ''' here means the state is restored on return only when 複数保険者設定_Click sets it again.
    ''' </summary>
    Private Sub Prs_処理Ctrl()
        Mn.再設F = 0
        If 処理1.Checked Then Mn.処理F = 1
        If 処理2.Checked Then Mn.処理F = 2

        If 複保.Checked Then
            Mn.複保F = 1
        Else
            Mn.複保F = 0
        End If

        Session("JCMENU2") = Mn

        ' gikbn1 is 1 only for mode 1 combined with multi-insurer; the other return fields are
        ' reset.
        If 処理1.Checked And 複保.Checked Then
            pm.gikbn1 = 1
        Else
            pm.gikbn1 = 0
        End If
        ' Records this page as the menu to come back to.
        pm.gmenu = "JCMENU2.aspx"
        pm.gikbn2 = 0
        pm.gikbn3 = 0
        pm.gskbn1 = ""
        pm.gskbn2 = ""
        pm.gskbn3 = ""
        Session("Param") = pm
    End Sub
    ''' <summary>
    ''' The confirmation prompt is attached only in mode 1, the only mode in which the batch button
    ''' acts.
    ''' </summary>
    Private Sub Prs_ClientCtrl()
        一括処理.OnClientClick = ""
        If 処理1.Checked Then
            一括処理.OnClientClick = "return confirm('一括印刷処理を行いますか？');"
        End If
    End Sub
    ''' <summary>
    ''' Mode 1 opens the insurer print page and writes a log entry; mode 2 opens that year's formula
    ''' PDF, for example PDF/JT01_2020.pdf for year 2020.
    ''' </summary>
    Private Sub Y01B_Click(sender As Object, e As EventArgs) Handles Y01B.Click
        Dim db As OdbcDbIf = New OdbcDbIf

        Prs_処理Ctrl()
        If 処理1.Checked Then
            Window_Open("JTPRINT.aspx?P=J", "保険者票印刷")
            'ログ
            cm.Log_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, HNAME.Text, "実態調査", "印刷処理　保険者票", "")
        End If
        If 処理2.Checked Then
            Window_Open("PDF/JT01_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "計算式表示")
        End If
    End Sub

    ''' <summary>
    ''' Saves the state with the sub-menu fields cleared, then leaves for the data input/output
    ''' menu.
    ''' </summary>
    Private Sub データ入出力_Click(sender As Object, e As EventArgs) Handles データ入出力.Click
        Prs_処理Ctrl()
        pm.gmenu = "JCMENU2.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Response.Redirect("JCFDMENU1.aspx")
    End Sub

    Private Sub 進行状況確認_Click(sender As Object, e As EventArgs) Handles 進行状況確認.Click
        Window_Open("進行状況JIT.aspx", "印刷画面")
    End Sub
    ''' <summary>
    ''' Acts only in mode 1: it opens the batch print page and logs the action; in mode 2 it only
    ''' saves the state.
    ''' </summary>
    Private Sub 一括処理_Click(sender As Object, e As EventArgs) Handles 一括処理.Click
        Dim db As OdbcDbIf = New OdbcDbIf

        Prs_処理Ctrl()
        If 処理1.Checked Then
            Window_Open("JTPRINT.aspx?P=J", "一括印刷")
            'ログ
            cm.Log_Put(guserid, gﾈﾝﾄﾞ, gﾈﾝｹﾞﾂ, HNAME.Text, "実態調査", "印刷処理（一括）", "")
        End If
    End Sub
    ''' <summary>
    ''' Re-issues the klparam cookie with the original parameter string for one day so the main menu
    ''' can rebuild its parameters. Passing False to Redirect avoids the thread abort.
    ''' </summary>
    Private Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Response.Cookies("klparam").Value = gklpara
        Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)
        Response.Redirect("../KLKYO/KLMENU.aspx", False)
    End Sub
    ''' <summary>
    ''' Stamps today's date and the current time into the 'T' status rows of the selected insurers,
    ''' using an open connection from the caller. gSEL 0 selects the single insurer gHCD, any other
    ''' value selects the rows with SEL=1, and both are limited to HCD between gSHCD and gEHCD
    ''' inclusive. Insurers without a status row are skipped.
    ''' </summary>
    Public Function UpdateJyokyouF_Print(db As OdbcDbIf, _
                                          gNENDO As Date, _
                                          gTCD As Integer, _
                                          gHCD As Integer, _
                                          gSEL As Integer, _
                                          gSHCD As Integer, _
                                          gEHCD As Integer _
                                         ) As Boolean
        Dim dbReader As OdbcDataReader = Nothing
        Dim dbReader2 As OdbcDataReader = Nothing
        Dim flg_Success As Boolean = False
        Dim strSql1 As New StringBuilder
        Dim strSql2 As New StringBuilder
        Dim strSql3 As New StringBuilder

        strSql1.Append("Select TCD, HCD From 保険者マスタ")
        strSql1.Append(String.Format(" Where TCD = {0} ", gTCD))
        If gSEL = 0 Then
            strSql1.Append(String.Format(" And HCD = {0} ", gHCD))
        Else
            strSql1.Append(" And SEL = 1")
        End If
        strSql1.Append(String.Format(" And HCD Between {0} And {1}", gSHCD, gEHCD))
        strSql1.Append(" Order By HCD")
        strSql1.Append(";")

        Try

            dbReader = db.ExecuteSql2(strSql1.ToString, -1)

            While dbReader.Read
                strSql2.Clear()
                strSql3.Clear()
                strSql2.Append("Select * From 状況F")
                strSql2.Append(String.Format(" Where NENDO ='{0}' And TCD={1} And HCD={2} And DIV ='T'", gNENDO, dbReader("TCD"), dbReader("HCD")))
                strSql2.Append(";")

                dbReader2 = db.ExecuteSql2(strSql2.ToString, -1)
                If dbReader2.HasRows Then
                    strSql3.Append("Update 状況F")
                    strSql3.Append(String.Format(" Set 印刷日付 = '{0}' ,印刷時間 = '{1}' ", Date.Today, Date.Now.ToLongTimeString))
                    strSql3.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And DIV   = '{3}'", dbReader2("NENDO"), dbReader2("TCD"), dbReader2("HCD"), dbReader2("DIV")))
                    strSql3.Append(";")

                    db.ExecuteSql(strSql3.ToString, -1)
                End If

                ' The inner reader is disposed on each pass before the next status query is run.
                dbReader2.Dispose()
            End While

            dbReader.Dispose()

            ' Returns True only when the whole loop finished; any error is logged and False is
            ' returned, with any updates already made left in place.
            flg_Success = True
        Catch ex As Exception
            LogWrite("JCMENU2", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        Finally
            If dbReader2 IsNot Nothing Then dbReader2.Dispose()
            If dbReader IsNot Nothing Then dbReader.Dispose()
        End Try
        Return flg_Success
    End Function

    ''' <summary>
    ''' gken is compared with the number 1 after conversion. For year 2021 the result is
    ''' PDF/HELP_KC2_2021.pdf when gken is 1, and HELP_KC1 otherwise.
    ''' </summary>
    Protected Sub ヘルプ_Click(sender As Object, e As EventArgs) Handles ヘルプ.Click
        If gken = 1 Then
            Window_Open("PDF/HELP_KC2_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "ヘルプ")
        Else
            Window_Open("PDF/HELP_KC1_" & gﾈﾝﾄﾞ.ToString("yyyy") & ".pdf", "ヘルプ")
        End If
    End Sub
    ''' <summary>
    ''' 複数保険者選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 複数保険者設定_Click(sender As Object, e As EventArgs) Handles 複数保険者設定.Click
        ' 再設F is set after Prs_処理Ctrl has cleared it, so Page_Load restores the mode and the
        ' checkbox when the selection page returns here.
        Prs_処理Ctrl()
        pm.gmenu = "JCMENU2.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Mn.再設F = 1
        Session("JCMENU2") = Mn

        Response.Redirect("複数選択.aspx")
    End Sub

    ''' <summary>
    ''' Both radio buttons post back, and the enabled buttons are recomputed for the new mode.
    ''' </summary>
    Private Sub 処理_CheckedChanged(sender As Object, e As EventArgs) Handles 処理1.CheckedChanged, 処理2.CheckedChanged
        Prs_ボタンCtrl()
    End Sub

    ''' <summary>
    ''' Non-numeric input reverts to the current insurer. For example, "5" becomes 5, is saved to
    ''' the session, and shows as "005". The name, flags, status and buttons are then refreshed for
    ''' it.
    ''' </summary>
    Protected Sub HCD_TextChanged(sender As Object, e As EventArgs) Handles HCD.TextChanged
        If Not IsNumeric(HCD.Text) Then
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        End If
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CType(HCD.Text, Integer)
        pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CType(HCD.Text, Integer)
        Session("Param") = pm
        HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
        HNAME.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
        Prs_有無Set()
        Prs_状況Set()
        Prs_ボタンCtrl()
    End Sub

    ''' <summary>
    ''' Logs the client IP, browser, session ID and user with the class, method and error. The
    ''' session user is used only when guserid is an empty string; a guserid of Nothing stays as it
    ''' is.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim usrHostAddress As String = HttpContext.Current.Request.UserHostAddress 'ユーザーIP
        Dim mozilla As String = Request.Browser.Browser() + Request.Browser.Version()
        Dim ssid As String = String.Empty
        Dim pid As String = guserid
        Dim logStr As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        If String.Empty.Equals(pid) AndAlso Session("USERID") IsNot Nothing Then
            pid = Session("USERID")
        End If
        If Session IsNot Nothing Then
            ssid = Session.SessionID
        End If
        cm.LogWrite(String.Format(logStr, usrHostAddress, mozilla, ssid, pid, ClassName, FunctionName, ex.Source, ex.Message))

    End Sub
    ''' <summary>
    ''' Returns the smallest HCD above 0 for the current prefecture, or -1 when there is none or the
    ''' query fails; both failure cases also show an alert.
    ''' </summary>
    Private Function GetTopHcd() As Integer
        Dim flg_DBConnect As Boolean
        Dim dbReader As OdbcDataReader = Nothing
        Dim strsql As String = ""
        Dim db As OdbcDbIf = New OdbcDbIf
        Dim strMsg1 As String = String.Empty
        Dim strMsg2 As String = String.Empty
        Dim retVal As Integer = -1

        strsql = String.Format("Select HCD, HNM From 保険者マスタ Where TCD = {0} And HCD > 0 Order by HCD Offset 0 Limit 1;", gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)

        Try

            db.Connect("kokuho", "kokuho", "kokuho", -1)
            flg_DBConnect = True
            dbReader = db.ExecuteSql2(strsql, -1)
            If dbReader.HasRows Then
                dbReader.Read()
                retVal = CType(dbReader("HCD"), Integer)
            Else
                strMsg1 = String.Format("{0}_{1}", "JCMENU2", System.Reflection.MethodBase.GetCurrentMethod().Name)
                strMsg2 = String.Format("指定した条件で保険者マスタからレコードを取得できませんでした。 [都道府県番号:{0}]", gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
                cm.LogWrite(String.Format("{0}  {1}", strMsg1, strMsg2))
                JMsgBox(strMsg1, strMsg2)
            End If
        Catch ex As Exception
            LogWrite("JCMENU2", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            strMsg1 = String.Format("{0}_{1}", "JCMENU2", System.Reflection.MethodBase.GetCurrentMethod().Name)
            JMsgBox(strMsg1, ex.Message)
        Finally
            If flg_DBConnect Then db.Disconnect()
            db.Dispose()
            If dbReader IsNot Nothing Then dbReader.Dispose()
        End Try
        GetTopHcd = retVal

    End Function
    ''' <summary>
    ''' Returns 1 and stores gLock=1 in the session when the user's insurer has an ALLANEX lock
    ''' whose year is on or after the fiscal year. A missing row, NULL or an unparsable value gives
    ''' 0, and any error gives 1.
    ''' </summary>
    Protected Function SysLock_Get() As Integer
        Dim flg_LockF As Integer
        Dim db_sl As New OdbcDbIf
        Dim dbReader As OdbcDataReader = Nothing
        Dim strsql As String = ""
        Dim strYM As String = ""

        flg_LockF = 0

        pm.gLock = 0

        Try
            db_sl.ConnectKyo("klkyo", "kokuho", "kokuho", -1)
            strsql = ""
            strsql += " select"
            strsql += " ALLANEX_YM"
            strsql += " from KLSYSLOCK"
            strsql += " where ALLANEX = 1"
            strsql += "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' The user's insurer comes from KLUSER by ID, with single quotes doubled inside the
            ' literal.
            strsql += "   and HCD = (select HCD from KLUSER where ID = '" & If(guserid, "").Replace("'", "''") & "')"
            strsql += ";"

            dbReader = db_sl.ExecuteSql2(strsql, -1)

            If dbReader.HasRows Then
                dbReader.Read()
                If Not IsDBNull(dbReader("ALLANEX_YM")) Then
                    ' For example, "2020" becomes "2020/01/01", which is then compared with the
                    ' fiscal-year date gﾈﾝﾄﾞ.
                    strYM = dbReader("ALLANEX_YM") & "/01/01"
                Else
                    strYM = ""
                End If
                If Not IsDate(strYM) Then
                    flg_LockF = 0
                    pm.gLock = 0
                Else
                    If DateTime.Parse(strYM) >= gﾈﾝﾄﾞ Then
                        flg_LockF = 1
                        pm.gLock = 1
                    Else
                        flg_LockF = 0
                        pm.gLock = 0
                    End If
                End If
            Else
                flg_LockF = 0
                pm.gLock = 0
            End If
            Session("Param") = pm
        Catch ex As Exception
            LogWrite("JCMENU2", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            flg_LockF = 1
            pm.gLock = 1
            Session("Param") = pm
        Finally
            If dbReader IsNot Nothing Then dbReader.Dispose()
            db_sl.Disconnect()
            db_sl.Dispose()
        End Try
        SysLock_Get = flg_LockF
    End Function
End Class
