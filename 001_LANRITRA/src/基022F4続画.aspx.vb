' Drives an ASP.NET form page that shows one record of amounts, spread over many text boxes, for
' the code and date values carried in the session. Page_Load checks the session, copies its
' parameters into page fields and builds a composite key. On the first request it locks the listed
' boxes, sets their focus behaviour and header labels, then calls the parameterless Data_Set to
' read one row and hand it to Gamen_Set. The Data_Set overload that takes a connection, and
' Data_Update, both work on a connection the caller supplies, and both log and rethrow errors
' instead of showing them. Data_Update stamps the UpdChk session array with the current time and
' runs three updates in order, treating a zero result from any of them as another user's change.
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class 基022F4続画
    Inherits System.Web.UI.Page


#Region "✙[Page Load]"
    ''' <summary>
    ''' Runs on every request: session check and parameter copy first, then the one-time screen
    ''' setup inside the IsPostBack test, ending with the data load and the initial focus search.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim param As Object

        ' Without the Param entry there is nothing to work with, so the user is sent to the login
        ' page with mode=timeout; Response.Redirect with its default arguments ends the response,
        ' so the code after this If does not run in that case.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            param = Session("Param")
            ' The session object must be a ClsCommon.Param_Struct; any other type makes CType
            ' throw here.
            pm = CType(param, ClsCommon.Param_Struct)

        End If

        ' The values are copied into page fields on every request, and guserid is later written
        ' into error log lines. After these copies, gchkkey is built from five fixed-width parts:
        ' a 4-digit year, 6-digit year and month, 2-digit and 3-digit codes and a 2-digit gdiv, 17
        ' characters in all; for example codes 5 and 12 with gdiv 1 contribute "05", "012" and
        ' "01".
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ 'No 2024/11/28 保険者番号修正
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

        'No 2024/11/28 保険者番号修正----------------------------------------------------------------------↓
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        'No 2024/11/28 保険者番号修正----------------------------------------------------------------------↑
        If Session("UpdChk") IsNot Nothing Then
            ' UpdChk is read only when the session has it, so otherwise gupdchk keeps whatever
            ' value it already had. Data_Update writes elements 0 to 3 of this array, so the array
            ' must hold at least four elements before an update.
            gupdchk = CType(Session("UpdChk"), String())
        End If


        ' The setup below runs only on the first request; on postbacks the control settings made
        ' here are carried by ASP.NET view state rather than being set again.
        If Not IsPostBack Then

            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' When gLock is 1 the record is shown for viewing only: both action buttons are hidden
            ' and the back button loses its confirm prompt, since nothing can be left unsaved.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            'テキストボックスの初期化
            'テキストボックスの読取専用化・・・今後の改修に備え、努力目標
            NENDO.Visible = False

            '(1)改訂した内容
            H09201.ReadOnly = True
            ' Every box listed in this block is made read-only; the focus search at the end skips
            ' read-only boxes, so only boxes not listed here can receive the initial focus.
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

            '(2)うち後期分
            H09202.ReadOnly = True
            ' The same column codes repeat in each group, with the last two digits naming the row
            ' group (01 to 04) and a final group ending in I, as the section comments above each
            ' group show.
            H09502.ReadOnly = True
            H09802.ReadOnly = True
            H09102.ReadOnly = True
            H11202.ReadOnly = True
            H09302.ReadOnly = True
            '退職老人への納付金額（後期分）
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

            '(3)保険料賦課限度額超過額控除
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

            '(4)②のうち後期分
            H09204.ReadOnly = True
            H09504.ReadOnly = True
            H09804.ReadOnly = True

            H09104.ReadOnly = True
            H11204.ReadOnly = True
            H09304.ReadOnly = True
            H09404.ReadOnly = True
            '退職老人への納付金額（後期分）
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


            '滑動額　保険料賦課限度額超過額控除+②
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


            'テキストボックスの属性
            H09201.Attributes.Add("onfocus", "this.select();")
            ' Selecting the whole text on focus lets a typed value replace the old one; read-only
            ' boxes receive the attribute too, where it only highlights the text.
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

            '(2)うち後期分
            H09202.Attributes.Add("onfocus", "this.select();")
            H09502.Attributes.Add("onfocus", "this.select();")
            H09802.Attributes.Add("onfocus", "this.select();")
            H09102.Attributes.Add("onfocus", "this.select();")
            H11202.Attributes.Add("onfocus", "this.select();")
            H09302.Attributes.Add("onfocus", "this.select();")
            '退職老人への納付金額（後期分）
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

            '(3)保険料賦課限度額超過額控除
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

            '(4)②のうち後期分
            H09204.Attributes.Add("onfocus", "this.select();")
            H09504.Attributes.Add("onfocus", "this.select();")
            H09804.Attributes.Add("onfocus", "this.select();")

            H09104.Attributes.Add("onfocus", "this.select();")
            H11204.Attributes.Add("onfocus", "this.select();")
            H09304.Attributes.Add("onfocus", "this.select();")
            H09404.Attributes.Add("onfocus", "this.select();")
            '退職老人への納付金額（後期分）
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


            '滑動額　保険料賦課限度額超過額控除+②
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


            ' NENDO is not rendered because Visible is False, but its Text is still set so server
            ' code can read the date in yyyy/MM/dd form.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd") 'gｸﾞﾛｰﾊﾞﾙ変数
            ' The heading joins the string cm.GetWareki returns for the fiscal-year date in
            ' yyyyMMdd form with a fixed title suffix.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(後期高齢者支援金分･不均一賦課)"
            ' The codes are zero-padded to fixed widths, for example 5 becomes "05" and 12 becomes
            ' "012", matching the widths used in gchkkey.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The lookup condition is built from the padded text just set, for example "TCD = 05",
            ' so TCD and HCD must be filled before these calls.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' The returned Boolean is ignored; a failure has already been reported to the user
            ' inside Data_Set and the page still renders with whatever was filled.
            Data_Set()

            '最初に読み込まれた（Visible=True ReadOnly=False の）テキストボックスにフォーカスを設定する

            ' ページ内の全コントロールを列挙
            For Each cCont As Object In Me.Page.Controls
                ' TextBoxだけ処理
                For Each tbox As Object In cCont.Controls
                    ' The exact type name is compared as a string, so a control of a class derived
                    ' from TextBox does not match. tbox is typed Object, so the Visible, ReadOnly
                    ' and Focus calls are late-bound.
                    If tbox.GetType().ToString() = "System.Web.UI.WebControls.TextBox" Then
                        If tbox.Visible = True And tbox.ReadOnly = False Then
                            ' フォーカスを設定
                            tbox.Focus()
                            ' Exit For leaves only the inner loop, so the next top-level control's
                            ' children are still scanned.
                            Exit For
                        End If
                    End If
                Next
            Next

        End If

    End Sub
#End Region

#Region "✙データセット"
    ''' <summary>
    ''' Opens its own connection, reads at most one row and passes it to Gamen_Set. It returns True
    ''' on success; on any error it reports the message itself and returns False instead of
    ''' throwing.
    ''' </summary>
    Private Function Data_Set() As Boolean


        Dim dbdr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sqlst As String = ""
        Dim db As OdbcDbIf = New OdbcDbIf
        ' The result stays False unless every step in the Try block completes.
        Data_Set = False

        sqlst = Sql_Select_Set() 'データセット用SQL文字取得

        Try
            ' The connection is opened and closed inside this method, unlike the overload below,
            ' which uses the caller's connection.
            db.Connect("kokuho", "kokuho", "DB_PASSWORD_PLACEHOLDER")

            dbdr = db.ExecuteSql2(sqlst)

            ' Only the first row is read; with no rows Gamen_Set is not called and the boxes keep
            ' their current contents, yet the method still returns True.
            If dbdr.HasRows = True Then
                dbdr.Read()
                Gamen_Set(dbdr)

            End If
            ' The connection is closed before the reader is disposed.
            db.Disconnect()
            dbdr.Dispose()
            Data_Set = True

        Catch ex As Exception
            ' The reader may still be Nothing if the failure happened before or during
            ' ExecuteSql2, hence the check before Dispose.
            If dbdr IsNot Nothing Then dbdr.Dispose()
            db.Disconnect()
            ' The error is shown to the user and not rethrown, so the caller only sees the False
            ' result.
            JMsgBox("Data_Set", ex.Message)
        End Try

    End Function

#End Region

#Region "✙データセット"
    ''' <summary>
    ''' Same read as the parameterless version but on a connection the caller opened and still owns;
    ''' it neither connects nor disconnects, and it rethrows errors so the caller decides how to
    ''' handle them.
    ''' </summary>
    Private Function Data_Set(db As OdbcDbIf) As Boolean

        Dim dbdr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim sqlst As String = ""
        Data_Set = False
        ' The method name is captured for the error log line.
        Dim msg As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        sqlst = Sql_Select_Set() 'データセット用SQL文字取得

        Try
            dbdr = db.ExecuteSql2(sqlst)

            If dbdr.HasRows = True Then
                dbdr.Read()
                Gamen_Set(dbdr)

            End If

            ' Only the reader is released here; db stays open for the caller's further work.
            dbdr.Dispose()
            Data_Set = True

        Catch ex As Exception

            Dim remoteIp As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browserinfo As String = Request.Browser.Browser + Request.Browser.Version
            ' The log line records the client address, browser name and version, user, page name,
            ' method name and the exception's source and message.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, remoteIp, browserinfo, guserid, "基022F4続画", msg, ex.Source, ex.Message))
            ' Rethrowing passes the failure on to the caller after it has been logged.
            Throw ex

        End Try

    End Function

#End Region

#Region "✙データ更新"
    ''' <summary>
    ''' Runs the three update statements in order on the caller's connection and returns True only
    ''' when all three report a non-zero result. Any failure is logged and rethrown, and the session
    ''' copy of UpdChk is then left as it was.
    ''' </summary>
    Private Function Data_Update(db As OdbcDbIf) As Boolean

        Dim sqlst As String = ""
        Data_Update = False
        Dim dt As System.DateTime
        Dim msg As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        dt = System.DateTime.Now
        ' The stamp is "yyyy/MM/dd HH:mm:ss", 19 characters, followed by the millisecond count of
        ' 1 to 3 digits, for example 7 gives "...:ss7" and 123 gives "...:ss123".
        gupdchk(0) = dt.ToString("yyyy/MM/dd HH:mm:ss") & dt.Millisecond
        ' Cutting to 20 characters keeps only the first millisecond digit, so 123 ends in "1"; the
        ' string is always at least 20 long, so Substring cannot fail.
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            sqlst = Sql_Update_Set_01()
            ' A result of 0 is treated as the record having been changed by another user, and the
            ' steps after it are not run.
            If db.ExecuteSql5(sqlst) = 0 Then
                Throw (New Exception("他のユーザが処理しました。メニューに戻ってください。"))
            End If

            sqlst = Sql_Update_Set_02()
            If db.ExecuteSql5(sqlst) = 0 Then
                Throw (New Exception("他のユーザが処理しました。メニューに戻ってください。"))
            End If

            sqlst = Sql_Update_Set_03()
            If db.ExecuteSql5(sqlst) = 0 Then
                Throw (New Exception("他のユーザが処理しました。メニューに戻ってください。"))
            End If

            ' These copies run only after all three updates have passed, so a failed update leaves
            ' elements 1 to 3 unchanged.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)
            ' The updated array goes back to the session so later requests read the new stamp in
            ' Page_Load.
            Session("UpdChk") = gupdchk

            Data_Update = True

        Catch ex As Exception

            Dim remoteIp As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browserinfo As String = Request.Browser.Browser + Request.Browser.Version
            ' The same log format is used as in Data_Set, with this method's name captured at the
            ' start.
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, remoteIp, browserinfo, guserid, "基022F4続画", msg, ex.Source, ex.Message))
            Throw ex

        End Try

    End Function

#End Region

End Class
