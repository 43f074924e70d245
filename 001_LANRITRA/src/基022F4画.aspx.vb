' Code-behind for a page that shows a grid of figure text boxes plus header fields, driven by
' values kept in the session. On the first request Page_Load copies the session's Param_Struct
' into page-level fields, builds a check key, makes every figure box read-only, fills the header
' and calls Data_Set. Data_Set reads the first row of the query from Sql_Select_Set and passes it
' to Gamen_Set. The parameterless Data_Set opens and closes its own connection and reports errors
' with JMsgBox. The Data_Set(db) overload and Data_Update instead use a connection the caller
' already opened, log any failure and rethrow, and Data_Update keeps the session's UpdChk array in
' step with the stamp it writes.
Imports GALDATEC.ClsCommon
Imports System.Data.Odbc
Imports System.Reflection

Partial Public Class 基022F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, but only the first, non-postback request does setup. Session values
    ''' are copied into fields on every request, so they must be present even on postbacks. Without
    ''' a "Param" entry the user is sent to the login page with mode=timeout.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Declared as Object, so the focus loop below uses late binding. Visible, ReadOnly and
        ' Focus are resolved at run time and need Option Strict Off.
        Dim ctl As Object

        'Get parameter    セッションから値を取得 
        If Session("Param") Is Nothing Then
            ' The one-argument Redirect ends the response, so the code after this branch does not
            ' run when the session has expired.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' pm holds the session's Param_Struct, and every g-prefixed field below is read from
            ' it.
            pm = CType(Session("Param"), Param_Struct)
        End If
        'システムコールを取得
        guserid = pm.guserid
        ' This value is later shown as the two-digit TCD and used in the lookup against 都道府県ﾏｽﾀ.
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        ' This value is later shown as the three-digit HCD and used in the lookup against 保険者マスタ.
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        ' Only its year and month reach gchkkey, through the "yyyyMM" format.
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        ' Only the year reaches gchkkey. The full value also feeds NENDO and the Wareki heading.
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        ' gdiv is the last part of gchkkey, written with two digits.
        gdiv = pm.gdiv
        ' Copied from the session with the others but not read anywhere in this page's code.
        gmenu = pm.gmenu
        ' The gikbn and gskbn values are copied as they stand, with no formatting or checks.
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        ' Builds a fixed-width key from the pieces below: year (4), year and month (6),
        ' gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ padded to 2, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ padded to 3 and gdiv padded to 2, for 17
        ' characters in all. For example, codes 7, 5 and 3 give "07", "005" and "03" at the end. A
        ' number with more digits than its pad width makes the key longer.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & _
            gﾈﾝｹﾞﾂ.ToString("yyyyMM") & _
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & _
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & _
            gdiv.ToString("d2")
        ' The update-check array is taken from the session only when one exists, so gupdchk keeps
        ' whatever value it had if "UpdChk" is missing.
        If Not Session("UpdChk") Is Nothing Then _
            gupdchk = CType(Session("UpdChk"), String())
        ' Postbacks skip all of this, because the controls keep their state between requests.
        If Page.IsPostBack = False Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' When pm.gLock is 1 the page is view-only. The register and check buttons are hidden,
            ' and the back button's leave confirmation is cleared because there is nothing unsaved
            ' to lose.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            ' NENDO is hidden but still gets its text below, so the value travels with the page
            ' without being shown.
            NENDO.Visible = False
            ' Every figure box in the four numbered columns is made read-only, so the user cannot
            ' type into the grid. It also means the focus loop below never picks one of them.
            H09201.ReadOnly = True
            H09501.ReadOnly = True
            H09801.ReadOnly = True
            H09101.ReadOnly = True
            H11201.ReadOnly = True
            H09301.ReadOnly = True
            H09401.ReadOnly = True
            H11501.ReadOnly = True
            H09601.ReadOnly = True
            H09701.ReadOnly = True
            H11801.ReadOnly = True
            H09901.ReadOnly = True
            H10001.ReadOnly = True
            H17201.ReadOnly = True
            H17501.ReadOnly = True
            H17801.ReadOnly = True
            H01001.ReadOnly = True
            H13201.ReadOnly = True
            H13501.ReadOnly = True
            H13801.ReadOnly = True
            H13101.ReadOnly = True
            H15201.ReadOnly = True
            H13301.ReadOnly = True
            H13401.ReadOnly = True
            H15501.ReadOnly = True
            H13601.ReadOnly = True
            H13701.ReadOnly = True
            H15801.ReadOnly = True
            H13901.ReadOnly = True
            H14001.ReadOnly = True
            H19201.ReadOnly = True
            H19501.ReadOnly = True
            H19801.ReadOnly = True
            H09202.ReadOnly = True
            H09502.ReadOnly = True
            H09802.ReadOnly = True
            H09102.ReadOnly = True
            H11202.ReadOnly = True
            H09302.ReadOnly = True
            H09402.ReadOnly = True
            H11502.ReadOnly = True
            H09602.ReadOnly = True
            H09702.ReadOnly = True
            H11802.ReadOnly = True
            H09902.ReadOnly = True
            H10002.ReadOnly = True
            H17202.ReadOnly = True
            H17502.ReadOnly = True
            H17802.ReadOnly = True
            H01002.ReadOnly = True
            H13202.ReadOnly = True
            H13502.ReadOnly = True
            H13802.ReadOnly = True
            H13102.ReadOnly = True
            H15202.ReadOnly = True
            H13302.ReadOnly = True
            H13402.ReadOnly = True
            H15502.ReadOnly = True
            H13602.ReadOnly = True
            H13702.ReadOnly = True
            H15802.ReadOnly = True
            H13902.ReadOnly = True
            H14002.ReadOnly = True
            H19202.ReadOnly = True
            H19502.ReadOnly = True
            H19802.ReadOnly = True
            H09203.ReadOnly = True
            H09503.ReadOnly = True
            H09803.ReadOnly = True
            H09103.ReadOnly = True
            H11203.ReadOnly = True
            H09303.ReadOnly = True
            H09403.ReadOnly = True
            H11503.ReadOnly = True
            H09603.ReadOnly = True
            H09703.ReadOnly = True
            H11803.ReadOnly = True
            H09903.ReadOnly = True
            H10003.ReadOnly = True
            H17203.ReadOnly = True
            H17503.ReadOnly = True
            H17803.ReadOnly = True
            H01003.ReadOnly = True
            H13203.ReadOnly = True
            H13503.ReadOnly = True
            H13803.ReadOnly = True
            H13103.ReadOnly = True
            H15203.ReadOnly = True
            H13303.ReadOnly = True
            H13403.ReadOnly = True
            H15503.ReadOnly = True
            H13603.ReadOnly = True
            H13703.ReadOnly = True
            H15803.ReadOnly = True
            H13903.ReadOnly = True
            H14003.ReadOnly = True
            H19203.ReadOnly = True
            H19503.ReadOnly = True
            H19803.ReadOnly = True
            H09204.ReadOnly = True
            H09504.ReadOnly = True
            H09804.ReadOnly = True
            H09104.ReadOnly = True
            H11204.ReadOnly = True
            H09304.ReadOnly = True
            H09404.ReadOnly = True
            H11504.ReadOnly = True
            H09604.ReadOnly = True
            H09704.ReadOnly = True
            H11804.ReadOnly = True
            H09904.ReadOnly = True
            H10004.ReadOnly = True
            H17204.ReadOnly = True
            H17504.ReadOnly = True
            H17804.ReadOnly = True
            H01004.ReadOnly = True
            H13204.ReadOnly = True
            H13504.ReadOnly = True
            H13804.ReadOnly = True
            H13104.ReadOnly = True
            H15204.ReadOnly = True
            H13304.ReadOnly = True
            H13404.ReadOnly = True
            H15504.ReadOnly = True
            H13604.ReadOnly = True
            H13704.ReadOnly = True
            H15804.ReadOnly = True
            H13904.ReadOnly = True
            H14004.ReadOnly = True
            H19204.ReadOnly = True
            H19504.ReadOnly = True
            H19804.ReadOnly = True

            ' The I-suffixed total boxes are read-only as well.
            H092I.ReadOnly = True
            H095I.ReadOnly = True
            H098I.ReadOnly = True
            H091I.ReadOnly = True
            H112I.ReadOnly = True
            H093I.ReadOnly = True
            H094I.ReadOnly = True
            H115I.ReadOnly = True
            H096I.ReadOnly = True
            H097I.ReadOnly = True
            H118I.ReadOnly = True
            H099I.ReadOnly = True
            H100I.ReadOnly = True
            H172I.ReadOnly = True
            H175I.ReadOnly = True
            H178I.ReadOnly = True
            H132I.ReadOnly = True
            H135I.ReadOnly = True
            H138I.ReadOnly = True
            H131I.ReadOnly = True
            H152I.ReadOnly = True
            H133I.ReadOnly = True
            H134I.ReadOnly = True
            H155I.ReadOnly = True
            H136I.ReadOnly = True
            H137I.ReadOnly = True
            H158I.ReadOnly = True
            H139I.ReadOnly = True
            H140I.ReadOnly = True
            H192I.ReadOnly = True
            H195I.ReadOnly = True
            H198I.ReadOnly = True

            ' On the client, focusing a box selects its whole content. This applies to each figure
            ' box, including the I-suffixed ones.
            H09201.Attributes.Add("onfocus", "this.select();")
            H09501.Attributes.Add("onfocus", "this.select();")
            H09801.Attributes.Add("onfocus", "this.select();")
            H09101.Attributes.Add("onfocus", "this.select();")
            H11201.Attributes.Add("onfocus", "this.select();")
            H09301.Attributes.Add("onfocus", "this.select();")
            H09401.Attributes.Add("onfocus", "this.select();")
            H11501.Attributes.Add("onfocus", "this.select();")
            H09601.Attributes.Add("onfocus", "this.select();")
            H09701.Attributes.Add("onfocus", "this.select();")
            H11801.Attributes.Add("onfocus", "this.select();")
            H09901.Attributes.Add("onfocus", "this.select();")
            H10001.Attributes.Add("onfocus", "this.select();")
            H17201.Attributes.Add("onfocus", "this.select();")
            H17501.Attributes.Add("onfocus", "this.select();")
            H17801.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H13201.Attributes.Add("onfocus", "this.select();")
            H13501.Attributes.Add("onfocus", "this.select();")
            H13801.Attributes.Add("onfocus", "this.select();")
            H13101.Attributes.Add("onfocus", "this.select();")
            H15201.Attributes.Add("onfocus", "this.select();")
            H13301.Attributes.Add("onfocus", "this.select();")
            H13401.Attributes.Add("onfocus", "this.select();")
            H15501.Attributes.Add("onfocus", "this.select();")
            H13601.Attributes.Add("onfocus", "this.select();")
            H13701.Attributes.Add("onfocus", "this.select();")
            H15801.Attributes.Add("onfocus", "this.select();")
            H13901.Attributes.Add("onfocus", "this.select();")
            H14001.Attributes.Add("onfocus", "this.select();")
            H19201.Attributes.Add("onfocus", "this.select();")
            H19501.Attributes.Add("onfocus", "this.select();")
            H19801.Attributes.Add("onfocus", "this.select();")
            H09202.Attributes.Add("onfocus", "this.select();")
            H09502.Attributes.Add("onfocus", "this.select();")
            H09802.Attributes.Add("onfocus", "this.select();")
            H09102.Attributes.Add("onfocus", "this.select();")
            H11202.Attributes.Add("onfocus", "this.select();")
            H09302.Attributes.Add("onfocus", "this.select();")
            H09402.Attributes.Add("onfocus", "this.select();")
            H11502.Attributes.Add("onfocus", "this.select();")
            H09602.Attributes.Add("onfocus", "this.select();")
            H09702.Attributes.Add("onfocus", "this.select();")
            H11802.Attributes.Add("onfocus", "this.select();")
            H09902.Attributes.Add("onfocus", "this.select();")
            H10002.Attributes.Add("onfocus", "this.select();")
            H17202.Attributes.Add("onfocus", "this.select();")
            H17502.Attributes.Add("onfocus", "this.select();")
            H17802.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H13202.Attributes.Add("onfocus", "this.select();")
            H13502.Attributes.Add("onfocus", "this.select();")
            H13802.Attributes.Add("onfocus", "this.select();")
            H13102.Attributes.Add("onfocus", "this.select();")
            H15202.Attributes.Add("onfocus", "this.select();")
            H13302.Attributes.Add("onfocus", "this.select();")
            H13402.Attributes.Add("onfocus", "this.select();")
            H15502.Attributes.Add("onfocus", "this.select();")
            H13602.Attributes.Add("onfocus", "this.select();")
            H13702.Attributes.Add("onfocus", "this.select();")
            H15802.Attributes.Add("onfocus", "this.select();")
            H13902.Attributes.Add("onfocus", "this.select();")
            H14002.Attributes.Add("onfocus", "this.select();")
            H19202.Attributes.Add("onfocus", "this.select();")
            H19502.Attributes.Add("onfocus", "this.select();")
            H19802.Attributes.Add("onfocus", "this.select();")
            H09203.Attributes.Add("onfocus", "this.select();")
            H09503.Attributes.Add("onfocus", "this.select();")
            H09803.Attributes.Add("onfocus", "this.select();")
            H09103.Attributes.Add("onfocus", "this.select();")
            H11203.Attributes.Add("onfocus", "this.select();")
            H09303.Attributes.Add("onfocus", "this.select();")
            H09403.Attributes.Add("onfocus", "this.select();")
            H11503.Attributes.Add("onfocus", "this.select();")
            H09603.Attributes.Add("onfocus", "this.select();")
            H09703.Attributes.Add("onfocus", "this.select();")
            H11803.Attributes.Add("onfocus", "this.select();")
            H09903.Attributes.Add("onfocus", "this.select();")
            H10003.Attributes.Add("onfocus", "this.select();")
            H17203.Attributes.Add("onfocus", "this.select();")
            H17503.Attributes.Add("onfocus", "this.select();")
            H17803.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H13203.Attributes.Add("onfocus", "this.select();")
            H13503.Attributes.Add("onfocus", "this.select();")
            H13803.Attributes.Add("onfocus", "this.select();")
            H13103.Attributes.Add("onfocus", "this.select();")
            H15203.Attributes.Add("onfocus", "this.select();")
            H13303.Attributes.Add("onfocus", "this.select();")
            H13403.Attributes.Add("onfocus", "this.select();")
            H15503.Attributes.Add("onfocus", "this.select();")
            H13603.Attributes.Add("onfocus", "this.select();")
            H13703.Attributes.Add("onfocus", "this.select();")
            H15803.Attributes.Add("onfocus", "this.select();")
            H13903.Attributes.Add("onfocus", "this.select();")
            H14003.Attributes.Add("onfocus", "this.select();")
            H19203.Attributes.Add("onfocus", "this.select();")
            H19503.Attributes.Add("onfocus", "this.select();")
            H19803.Attributes.Add("onfocus", "this.select();")
            H09204.Attributes.Add("onfocus", "this.select();")
            H09504.Attributes.Add("onfocus", "this.select();")
            H09804.Attributes.Add("onfocus", "this.select();")
            H09104.Attributes.Add("onfocus", "this.select();")
            H11204.Attributes.Add("onfocus", "this.select();")
            H09304.Attributes.Add("onfocus", "this.select();")
            H09404.Attributes.Add("onfocus", "this.select();")
            H11504.Attributes.Add("onfocus", "this.select();")
            H09604.Attributes.Add("onfocus", "this.select();")
            H09704.Attributes.Add("onfocus", "this.select();")
            H11804.Attributes.Add("onfocus", "this.select();")
            H09904.Attributes.Add("onfocus", "this.select();")
            H10004.Attributes.Add("onfocus", "this.select();")
            H17204.Attributes.Add("onfocus", "this.select();")
            H17504.Attributes.Add("onfocus", "this.select();")
            H17804.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H13204.Attributes.Add("onfocus", "this.select();")
            H13504.Attributes.Add("onfocus", "this.select();")
            H13804.Attributes.Add("onfocus", "this.select();")
            H13104.Attributes.Add("onfocus", "this.select();")
            H15204.Attributes.Add("onfocus", "this.select();")
            H13304.Attributes.Add("onfocus", "this.select();")
            H13404.Attributes.Add("onfocus", "this.select();")
            H15504.Attributes.Add("onfocus", "this.select();")
            H13604.Attributes.Add("onfocus", "this.select();")
            H13704.Attributes.Add("onfocus", "this.select();")
            H15804.Attributes.Add("onfocus", "this.select();")
            H13904.Attributes.Add("onfocus", "this.select();")
            H14004.Attributes.Add("onfocus", "this.select();")
            H19204.Attributes.Add("onfocus", "this.select();")
            H19504.Attributes.Add("onfocus", "this.select();")
            H19804.Attributes.Add("onfocus", "this.select();")
            H092I.Attributes.Add("onfocus", "this.select();")
            H095I.Attributes.Add("onfocus", "this.select();")
            H098I.Attributes.Add("onfocus", "this.select();")
            H091I.Attributes.Add("onfocus", "this.select();")
            H112I.Attributes.Add("onfocus", "this.select();")
            H093I.Attributes.Add("onfocus", "this.select();")
            H094I.Attributes.Add("onfocus", "this.select();")
            H115I.Attributes.Add("onfocus", "this.select();")
            H096I.Attributes.Add("onfocus", "this.select();")
            H097I.Attributes.Add("onfocus", "this.select();")
            H118I.Attributes.Add("onfocus", "this.select();")
            H099I.Attributes.Add("onfocus", "this.select();")
            H100I.Attributes.Add("onfocus", "this.select();")
            H172I.Attributes.Add("onfocus", "this.select();")
            H175I.Attributes.Add("onfocus", "this.select();")
            H178I.Attributes.Add("onfocus", "this.select();")
            H132I.Attributes.Add("onfocus", "this.select();")
            H135I.Attributes.Add("onfocus", "this.select();")
            H138I.Attributes.Add("onfocus", "this.select();")
            H131I.Attributes.Add("onfocus", "this.select();")
            H152I.Attributes.Add("onfocus", "this.select();")
            H133I.Attributes.Add("onfocus", "this.select();")
            H134I.Attributes.Add("onfocus", "this.select();")
            H155I.Attributes.Add("onfocus", "this.select();")
            H136I.Attributes.Add("onfocus", "this.select();")
            H137I.Attributes.Add("onfocus", "this.select();")
            H158I.Attributes.Add("onfocus", "this.select();")
            H139I.Attributes.Add("onfocus", "this.select();")
            H140I.Attributes.Add("onfocus", "this.select();")
            H192I.Attributes.Add("onfocus", "this.select();")
            H195I.Attributes.Add("onfocus", "this.select();")
            H198I.Attributes.Add("onfocus", "this.select();")
            '起動時処理
            '------------------------------------------------------------------------
            '固定情報
            '------------------------------------------------------------------------

            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' The heading is the GetWareki result for gﾈﾝﾄﾞ as "yyyyMMdd", followed by a fixed
            ' title string.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(後期高齢者支援金分･不均一賦課)"
            ' The "00" and "000" formats zero-pad the codes, so 7 shows as "07" and 5 as "005".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")

            ' The lookup condition puts TCD.Text into the text unquoted, which works because the
            ' text holds only the formatted digits. HNM on the next line is found the same way
            ' from HCD.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")
            '------------------------------------------------------------------------
            'トランザクション情報を取得し表示
            '------------------------------------------------------------------------

            Call Data_Set()
            '------------------------------------------------------------------------
            'フォーカス設定
            '------------------------------------------------------------------------
            For Each ctl In Me.Page.Controls
                ' Looks only one level below the page's top-level controls. The inner Exit For
                ' stops at the first visible, editable TextBox inside each top-level control, but
                ' the outer loop still goes on to the other containers.
                For Each ctl1 As Object In ctl.Controls
                    ' Compares the exact type name, so classes derived from TextBox are not
                    ' matched.
                    If ctl1.GetType().ToString = "System.Web.UI.WebControls.TextBox" Then
                        If ctl1.Visible = True And _
                            ctl1.ReadOnly = False Then
                            ctl1.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        Else
        End If
    End Sub

    ''' <summary>
    ''' Self-contained loader. It opens its own connection, reads at most one row, and always closes
    ''' the reader and the connection. It returns True when the read succeeds even if no row was
    ''' found, in which case the controls keep their initial values. On any error it shows the
    ''' message through JMsgBox and returns False. Page_Load ignores the return value.
    ''' </summary>
    Private Function Data_Set() As Boolean

        '------------------------------------------------------------------------
        '機能:トランザクション情報を取得し表示
        '
        '   1.データベースから対象のトランザクション情報を取得し、表示します
        '
        'Arguments: なし
        '           
        'Return Value:True=正常,False=異常
        '
        'Date:                  Comment:
        '2012/04/16             新規作成
        '------------------------------------------------------------------------
        Dim dr As OdbcDataReader = Nothing
        Dim sql_str As String = ""
        ' Created here and owned by this method, so it is disconnected on both the success path
        ' and the error path.
        Dim db As New OdbcDbIf

        ' Starts as False, so any exception that reaches the Catch leaves the result False.
        Data_Set = False

        'SQL文の作成
        sql_str = Sql_Select_Set()
        Try
            ' Connects with fixed arguments. The SQL text has already been built, so a failure in
            ' Sql_Select_Set happens before this Try block.
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Runs the SELECT and returns a reader. Only the first row is used below.
            dr = db.ExecuteSql2(sql_str, -1)
            ' An empty result skips Gamen_Set, so the display is left unchanged.
            If dr.HasRows = True Then
                'データリーダーから読み出し
                dr.Read()
                'データ設定
                Gamen_Set(dr)
            End If
            ' The connection is closed here on the normal path. After an exception the catch
            ' closes the reader and the connection before showing the message.
            db.Disconnect()

            ' Disposed after Disconnect, so the reader is finished only after the connection has
            ' been dropped.
            dr.Dispose()

            ' Reached only when connecting, reading and displaying all succeeded.
            Data_Set = True
        Catch ex As Exception
            ' dr is Nothing if the failure came before ExecuteSql2 returned, so it is disposed
            ' only when it was set.
            If dr IsNot Nothing Then dr.Dispose()
            ' Called whether or not the connection succeeded, matching the normal path.
            db.Disconnect()
            ' The error is shown to the user rather than rethrown, so Page_Load carries on with
            ' setting the focus.
            JMsgBox("Data_Set", ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Same read as Data_Set() but on a connection the caller owns. It does not connect or
    ''' disconnect. Errors are logged and rethrown instead of shown, so the caller must catch them
    ''' and close the connection.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        '------------------------------------------------------------------------
        '機能:トランザクション情報を取得し表示
        '
        '
        '   1.データベースから対象のトランザクション情報を取得し、表示します
        '
        'Arguments: db = 接続済みのデータベース
        '           
        'Return Value:True=正常,False=異常
        '
        'Date:                  Comment:
        '2012/04/16             新規作成
        '------------------------------------------------------------------------
        Dim dr As OdbcDataReader = Nothing
        ' Both overloads build their SQL from the same Sql_Select_Set, so they read the same row.
        Dim sql_str As String = ""
        ' Holds this method's name for the error log line.
        Dim errst As String
        ' Holds the client's address for the error log line.
        Dim usrsv As String

        ' Set to True only after the reader has been disposed without error.
        Data_Set = False

        'ログ出力文字列作成
        errst = MethodBase.GetCurrentMethod().Name

        'SQL文の作成
        sql_str = Sql_Select_Set()

        'データベースからテーブル値を取得し画面に設定
        Try
            ' Uses the caller's open connection, so this call only reads.
            dr = db.ExecuteSql2(sql_str, -1)
            ' When there is no row, Gamen_Set is skipped and the method still returns True.
            If dr.HasRows = True Then
                'データリーダーから読み出し
                dr.Read()
                'データ設定
                Gamen_Set(dr)
            End If
            ' Unlike the Catch in Data_Set(), nothing here disposes the reader when Gamen_Set
            ' throws.
            dr.Dispose()

            ' True means the read and display steps finished.
            Data_Set = True
        Catch ex As Exception
            'エラー時ログ出力
            usrsv = System.Web.HttpContext.Current.Request.UserHostAddress
            ' Formats with ErrorLogMessageFormat using, in order: client address, browser name and
            ' version, user id, page name, method name, exception source and message. The result
            ' is passed to cm.LogWrite.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat,
                            usrsv,
                            Request.Browser.Browser & Request.Browser.Version,
                            guserid,
                            "基022F4画",
                            errst,
                            ex.Source,
                            ex.Message))
            ' Rethrows so the caller, which owns the connection, decides how to recover.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Runs three UPDATE statements in order on the caller's connection. A statement that affects
    ''' zero rows is treated as another user's change and raises an error, which stops the remaining
    ''' statements. It commits nothing itself, so any rollback of earlier statements is left to the
    ''' caller. On success it copies the new stamp into gupdchk(1) to gupdchk(3) and stores the
    ''' array in the session.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        '------------------------------------------------------------------------
        '機能:トランザクション情報を更新する
        '
        'Arguments: db = 接続済みのデータベース
        '           
        'Return Value:True=正常,False=異常
        '
        'Date:                  Comment:
        '2012/04/16             新規作成
        '------------------------------------------------------------------------
        Dim sql_str As String = ""
        ' Holds the affected-row count returned by ExecuteSql5 for each statement.
        Dim RecCnt As Integer       '処理件数（DBUPDATE)
        ' Holds this method's name for the error log line.
        Dim errst As String         'ログ出力文字列
        ' Holds the client's address for the error log line.
        Dim usrsv As String         'ログ出力文字列

        ' Set to True only after all three updates affected at least one row.
        Data_Update = False

        'ログ出力文字列作成
        errst = MethodBase.GetCurrentMethod().Name

        '更新チェック用データ取得

        Dim dtime As Date = DateTime.Now
        ' Builds the new stamp from a 19-character "yyyy/MM/dd HH:mm:ss" text plus the
        ' milliseconds, unpadded. It is set before the UPDATE text is built, so the update
        ' builders can use the new value.
        gupdchk(0) = dtime.ToString("yyyy/MM/dd HH:mm:ss") & dtime.Millisecond
        ' Keeps 20 characters, so only the first millisecond digit stays. For example, 7 ms gives
        ' "…:ss7" and 245 ms gives "…:ss2". The text is always at least 20 characters long, so
        ' Substring cannot fail.
        gupdchk(0) = gupdchk(0).Substring(0, 20)
        '----------------------------------------------------
        'テーブル更新処理
        '----------------------------------------------------
        Try
            ' First update. The order 01, 02, 03 matters because a conflict in one stops the ones
            ' after it.
            sql_str = Sql_Update_Set_01()
            ' ExecuteSql5 returns the number of rows it changed.
            RecCnt = db.ExecuteSql5(sql_str, -1)
            ' Zero rows means the row no longer matched, and the message tells the user another
            ' user has processed it and to return to the menu.
            If RecCnt = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Second update, with the same zero-row check.
            sql_str = Sql_Update_Set_02()
            RecCnt = db.ExecuteSql5(sql_str, -1)
            If RecCnt = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Third update, with the same zero-row check.
            sql_str = Sql_Update_Set_03()
            RecCnt = db.ExecuteSql5(sql_str, -1)
            If RecCnt = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' The three later slots get the same stamp as slot 0 only after all updates succeed.
            ' If an update fails, only slot 0 has changed.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)
            ' Stores the refreshed array so that the next request's Page_Load reads the new stamps
            ' back into gupdchk.
            Session("UpdChk") = gupdchk
            ' True is returned only when no exception was raised.
            Data_Update = True
        Catch ex As Exception
            'エラー時ログ出力
            usrsv = System.Web.HttpContext.Current.Request.UserHostAddress
            ' Uses the same log format as Data_Set(db), with this method's name as the method
            ' field.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat,
                            usrsv,
                            Request.Browser.Browser & Request.Browser.Version,
                            guserid,
                            "基022F4画",
                            errst,
                            ex.Source,
                            ex.Message))
            ' Rethrown so the caller, which owns the connection, can handle the failed updates.
            Throw ex
        End Try
    End Function

End Class
