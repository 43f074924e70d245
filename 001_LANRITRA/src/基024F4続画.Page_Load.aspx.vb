' Loads a form that shows an ASP.NET page of amounts, mostly read-only text boxes laid out as four
' numbered columns plus an "I" column per item. It also reads and saves that page's record over
' ODBC. Page_Load first checks the session, copies the session parameters into page fields and
' builds a key from them. On the first request only, it locks the grid, fills the header labels,
' loads the record through the parameterless Data_Set and puts focus on an editable box. The
' second Data_Set overload and Data_Update work on a connection the caller opens and closes. They
' log and rethrow failures instead of showing them. Data_Update also refreshes the session update
' stamps used for the next concurrency check.
Option Explicit On

Imports System.Data.Odbc
Imports System.Reflection
Imports CHKIB.ClsCommon

Partial Public Class 基024F4続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, first load and postback alike. Everything above the IsPostBack test
    ''' refreshes page fields each time, so update code running later in the same request sees
    ''' current parameters and stamps.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' A missing session parameter struct counts as a timed-out login. Response.Redirect with
        ' its default arguments ends the response, so none of the code below runs without the
        ' struct.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        guserid = pm.guserid

        'パラメタ
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ   '都道府県コード
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ     '保険者コード
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ           '対象年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ             '年度

        gdiv = pm.gdiv               'G入力データ
        gmenu = pm.gmenu             'G機能
        gikbn1 = pm.gikbn1           ' "1"
        gikbn2 = pm.gikbn2           ' "3"
        gikbn3 = pm.gikbn3           ' "4"
        gskbn1 = pm.gskbn1           ' "1"：支出
        gskbn2 = pm.gskbn2           ' "2"
        gskbn3 = pm.gskbn3           ' "3"

        ' The key joins fixed-width pieces with no separators: a 4-digit year, a 6-digit
        ' year-month, then the prefecture, insurer and division numbers padded to 2, 3 and 2
        ' digits. For example, prefecture 7, insurer 12 and division 3 add "07", "012" and "03"
        ' after the ten date digits, giving 17 characters. A number wider than its pad is not cut,
        ' so the key grows longer.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")

        ' The stamps array is replaced only when the session holds one. Data_Update writes indexes
        ' 0 to 3, so this array must have at least four elements before a save runs.
        If Session("UpdChk") IsNot Nothing Then
            gupdchk = DirectCast(Session("UpdChk"), String())
        End If

        ' Setup, header labels and data loading happen only on the first request. On postbacks the
        ' page keeps whatever state the controls carried over, and the record is not read again
        ' here.
        If IsPostBack = False Then

            '戻るボタンメッセージ指定
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' When the struct's lock flag is 1, the page is view-only. The save and check buttons
            ' are hidden, and the back button's confirm prompt is cleared so leaving does not warn
            ' about unsaved data.
            If pm.gLock = 1 Then
                Me.登録ボタン.Visible = False
                Me.ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            ' NENDO stays hidden but is still filled below with the fiscal year as yyyy/MM/dd
            ' text.
            NENDO.Visible = False

            ' Each item code has four boxes with suffixes 01 to 04. All of them are made read-only
            ' here, so the user cannot type into any of these amounts.
            H09201.ReadOnly = True
            H09501.ReadOnly = True
            H09801.ReadOnly = True
            H09101.ReadOnly = True
            H21101.ReadOnly = True
            H11201.ReadOnly = True
            H09301.ReadOnly = True
            H09401.ReadOnly = True
            H21201.ReadOnly = True
            H11501.ReadOnly = True
            H09601.ReadOnly = True
            H09701.ReadOnly = True
            H21301.ReadOnly = True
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
            H22101.ReadOnly = True
            H13301.ReadOnly = True
            H13401.ReadOnly = True
            H22201.ReadOnly = True
            H13601.ReadOnly = True
            H13701.ReadOnly = True
            H22301.ReadOnly = True
            H13901.ReadOnly = True
            H14001.ReadOnly = True
            H15201.ReadOnly = True
            H15501.ReadOnly = True
            H15801.ReadOnly = True
            H19201.ReadOnly = True
            H19501.ReadOnly = True
            H19801.ReadOnly = True
            H09202.ReadOnly = True
            H09502.ReadOnly = True
            H09802.ReadOnly = True
            H09102.ReadOnly = True
            H21102.ReadOnly = True
            H11202.ReadOnly = True
            H09302.ReadOnly = True
            H09402.ReadOnly = True
            H21202.ReadOnly = True
            H11502.ReadOnly = True
            H09602.ReadOnly = True
            H09702.ReadOnly = True
            H21302.ReadOnly = True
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
            H22102.ReadOnly = True
            H13302.ReadOnly = True
            H13402.ReadOnly = True
            H22202.ReadOnly = True
            H13602.ReadOnly = True
            H13702.ReadOnly = True
            H22302.ReadOnly = True
            H13902.ReadOnly = True
            H14002.ReadOnly = True
            H15202.ReadOnly = True
            H15502.ReadOnly = True
            H15802.ReadOnly = True
            H19202.ReadOnly = True
            H19502.ReadOnly = True
            H19802.ReadOnly = True
            H09203.ReadOnly = True
            H09503.ReadOnly = True
            H09803.ReadOnly = True
            H09103.ReadOnly = True
            H21103.ReadOnly = True
            H11203.ReadOnly = True
            H09303.ReadOnly = True
            H09403.ReadOnly = True
            H21203.ReadOnly = True
            H11503.ReadOnly = True
            H09603.ReadOnly = True
            H09703.ReadOnly = True
            H21303.ReadOnly = True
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
            H22103.ReadOnly = True
            H13303.ReadOnly = True
            H13403.ReadOnly = True
            H22203.ReadOnly = True
            H13603.ReadOnly = True
            H13703.ReadOnly = True
            H22303.ReadOnly = True
            H13903.ReadOnly = True
            H14003.ReadOnly = True
            H15203.ReadOnly = True
            H15503.ReadOnly = True
            H15803.ReadOnly = True
            H19203.ReadOnly = True
            H19503.ReadOnly = True
            H19803.ReadOnly = True
            H09204.ReadOnly = True
            H09504.ReadOnly = True
            H09804.ReadOnly = True
            H09104.ReadOnly = True
            H21104.ReadOnly = True
            H11204.ReadOnly = True
            H09304.ReadOnly = True
            H09404.ReadOnly = True
            H21204.ReadOnly = True
            H11504.ReadOnly = True
            H09604.ReadOnly = True
            H09704.ReadOnly = True
            H21304.ReadOnly = True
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
            H22104.ReadOnly = True
            H13304.ReadOnly = True
            H13404.ReadOnly = True
            H22204.ReadOnly = True
            H13604.ReadOnly = True
            H13704.ReadOnly = True
            H22304.ReadOnly = True
            H13904.ReadOnly = True
            H14004.ReadOnly = True
            H15204.ReadOnly = True
            H15504.ReadOnly = True
            H15804.ReadOnly = True
            H19204.ReadOnly = True
            H19504.ReadOnly = True
            H19804.ReadOnly = True
            ' The "I"-suffixed box for each item code is also read-only, like the four numbered
            ' columns.
            H092I.ReadOnly = True
            H095I.ReadOnly = True
            H098I.ReadOnly = True
            H091I.ReadOnly = True
            H211I.ReadOnly = True
            H093I.ReadOnly = True
            H094I.ReadOnly = True
            H212I.ReadOnly = True
            H096I.ReadOnly = True
            H097I.ReadOnly = True
            H213I.ReadOnly = True
            H099I.ReadOnly = True
            H100I.ReadOnly = True
            H112I.ReadOnly = True
            H115I.ReadOnly = True
            H118I.ReadOnly = True
            H172I.ReadOnly = True
            H175I.ReadOnly = True
            H178I.ReadOnly = True
            H135I.ReadOnly = True
            H132I.ReadOnly = True
            H138I.ReadOnly = True
            H131I.ReadOnly = True
            H221I.ReadOnly = True
            H133I.ReadOnly = True
            H134I.ReadOnly = True
            H222I.ReadOnly = True
            H136I.ReadOnly = True
            H137I.ReadOnly = True
            H223I.ReadOnly = True
            H139I.ReadOnly = True
            H140I.ReadOnly = True
            H152I.ReadOnly = True
            H155I.ReadOnly = True
            H158I.ReadOnly = True
            H192I.ReadOnly = True
            H195I.ReadOnly = True
            H198I.ReadOnly = True

            ' Selecting the contents on focus means typing replaces the whole value instead of
            ' inserting into it. The same attribute goes on every box in the grid, read-only ones
            ' included.
            H09201.Attributes.Add("onfocus", "this.select();")
            H09501.Attributes.Add("onfocus", "this.select();")
            H09801.Attributes.Add("onfocus", "this.select();")
            H09101.Attributes.Add("onfocus", "this.select();")
            H21101.Attributes.Add("onfocus", "this.select();")
            H11201.Attributes.Add("onfocus", "this.select();")
            H09301.Attributes.Add("onfocus", "this.select();")
            H09401.Attributes.Add("onfocus", "this.select();")
            H21201.Attributes.Add("onfocus", "this.select();")
            H11501.Attributes.Add("onfocus", "this.select();")
            H09601.Attributes.Add("onfocus", "this.select();")
            H09701.Attributes.Add("onfocus", "this.select();")
            H21301.Attributes.Add("onfocus", "this.select();")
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
            H22101.Attributes.Add("onfocus", "this.select();")
            H13301.Attributes.Add("onfocus", "this.select();")
            H13401.Attributes.Add("onfocus", "this.select();")
            H22201.Attributes.Add("onfocus", "this.select();")
            H13601.Attributes.Add("onfocus", "this.select();")
            H13701.Attributes.Add("onfocus", "this.select();")
            H22301.Attributes.Add("onfocus", "this.select();")
            H13901.Attributes.Add("onfocus", "this.select();")
            H14001.Attributes.Add("onfocus", "this.select();")
            H15201.Attributes.Add("onfocus", "this.select();")
            H15501.Attributes.Add("onfocus", "this.select();")
            H15801.Attributes.Add("onfocus", "this.select();")
            H19201.Attributes.Add("onfocus", "this.select();")
            H19501.Attributes.Add("onfocus", "this.select();")
            H19801.Attributes.Add("onfocus", "this.select();")
            H09202.Attributes.Add("onfocus", "this.select();")
            H09502.Attributes.Add("onfocus", "this.select();")
            H09802.Attributes.Add("onfocus", "this.select();")
            H09102.Attributes.Add("onfocus", "this.select();")
            H21102.Attributes.Add("onfocus", "this.select();")
            H11202.Attributes.Add("onfocus", "this.select();")
            H09302.Attributes.Add("onfocus", "this.select();")
            H09402.Attributes.Add("onfocus", "this.select();")
            H21202.Attributes.Add("onfocus", "this.select();")
            H11502.Attributes.Add("onfocus", "this.select();")
            H09602.Attributes.Add("onfocus", "this.select();")
            H09702.Attributes.Add("onfocus", "this.select();")
            H21302.Attributes.Add("onfocus", "this.select();")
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
            H22102.Attributes.Add("onfocus", "this.select();")
            H13302.Attributes.Add("onfocus", "this.select();")
            H13402.Attributes.Add("onfocus", "this.select();")
            H22202.Attributes.Add("onfocus", "this.select();")
            H13602.Attributes.Add("onfocus", "this.select();")
            H13702.Attributes.Add("onfocus", "this.select();")
            H22302.Attributes.Add("onfocus", "this.select();")
            H13902.Attributes.Add("onfocus", "this.select();")
            H14002.Attributes.Add("onfocus", "this.select();")
            H15202.Attributes.Add("onfocus", "this.select();")
            H15502.Attributes.Add("onfocus", "this.select();")
            H15802.Attributes.Add("onfocus", "this.select();")
            H19202.Attributes.Add("onfocus", "this.select();")
            H19502.Attributes.Add("onfocus", "this.select();")
            H19802.Attributes.Add("onfocus", "this.select();")
            H09203.Attributes.Add("onfocus", "this.select();")
            H09503.Attributes.Add("onfocus", "this.select();")
            H09803.Attributes.Add("onfocus", "this.select();")
            H09103.Attributes.Add("onfocus", "this.select();")
            H21103.Attributes.Add("onfocus", "this.select();")
            H11203.Attributes.Add("onfocus", "this.select();")
            H09303.Attributes.Add("onfocus", "this.select();")
            H09403.Attributes.Add("onfocus", "this.select();")
            H21203.Attributes.Add("onfocus", "this.select();")
            H11503.Attributes.Add("onfocus", "this.select();")
            H09603.Attributes.Add("onfocus", "this.select();")
            H09703.Attributes.Add("onfocus", "this.select();")
            H21303.Attributes.Add("onfocus", "this.select();")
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
            H22103.Attributes.Add("onfocus", "this.select();")
            H13303.Attributes.Add("onfocus", "this.select();")
            H13403.Attributes.Add("onfocus", "this.select();")
            H22203.Attributes.Add("onfocus", "this.select();")
            H13603.Attributes.Add("onfocus", "this.select();")
            H13703.Attributes.Add("onfocus", "this.select();")
            H22303.Attributes.Add("onfocus", "this.select();")
            H13903.Attributes.Add("onfocus", "this.select();")
            H14003.Attributes.Add("onfocus", "this.select();")
            H15203.Attributes.Add("onfocus", "this.select();")
            H15503.Attributes.Add("onfocus", "this.select();")
            H15803.Attributes.Add("onfocus", "this.select();")
            H19203.Attributes.Add("onfocus", "this.select();")
            H19503.Attributes.Add("onfocus", "this.select();")
            H19803.Attributes.Add("onfocus", "this.select();")
            H09204.Attributes.Add("onfocus", "this.select();")
            H09504.Attributes.Add("onfocus", "this.select();")
            H09804.Attributes.Add("onfocus", "this.select();")
            H09104.Attributes.Add("onfocus", "this.select();")
            H21104.Attributes.Add("onfocus", "this.select();")
            H11204.Attributes.Add("onfocus", "this.select();")
            H09304.Attributes.Add("onfocus", "this.select();")
            H09404.Attributes.Add("onfocus", "this.select();")
            H21204.Attributes.Add("onfocus", "this.select();")
            H11504.Attributes.Add("onfocus", "this.select();")
            H09604.Attributes.Add("onfocus", "this.select();")
            H09704.Attributes.Add("onfocus", "this.select();")
            H21304.Attributes.Add("onfocus", "this.select();")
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
            H22104.Attributes.Add("onfocus", "this.select();")
            H13304.Attributes.Add("onfocus", "this.select();")
            H13404.Attributes.Add("onfocus", "this.select();")
            H22204.Attributes.Add("onfocus", "this.select();")
            H13604.Attributes.Add("onfocus", "this.select();")
            H13704.Attributes.Add("onfocus", "this.select();")
            H22304.Attributes.Add("onfocus", "this.select();")
            H13904.Attributes.Add("onfocus", "this.select();")
            H14004.Attributes.Add("onfocus", "this.select();")
            H15204.Attributes.Add("onfocus", "this.select();")
            H15504.Attributes.Add("onfocus", "this.select();")
            H15804.Attributes.Add("onfocus", "this.select();")
            H19204.Attributes.Add("onfocus", "this.select();")
            H19504.Attributes.Add("onfocus", "this.select();")
            H19804.Attributes.Add("onfocus", "this.select();")
            H092I.Attributes.Add("onfocus", "this.select();")
            H095I.Attributes.Add("onfocus", "this.select();")
            H098I.Attributes.Add("onfocus", "this.select();")
            H091I.Attributes.Add("onfocus", "this.select();")
            H211I.Attributes.Add("onfocus", "this.select();")
            H093I.Attributes.Add("onfocus", "this.select();")
            H094I.Attributes.Add("onfocus", "this.select();")
            H212I.Attributes.Add("onfocus", "this.select();")
            H096I.Attributes.Add("onfocus", "this.select();")
            H097I.Attributes.Add("onfocus", "this.select();")
            H213I.Attributes.Add("onfocus", "this.select();")
            H099I.Attributes.Add("onfocus", "this.select();")
            H100I.Attributes.Add("onfocus", "this.select();")
            H112I.Attributes.Add("onfocus", "this.select();")
            H115I.Attributes.Add("onfocus", "this.select();")
            H118I.Attributes.Add("onfocus", "this.select();")
            H172I.Attributes.Add("onfocus", "this.select();")
            H175I.Attributes.Add("onfocus", "this.select();")
            H178I.Attributes.Add("onfocus", "this.select();")
            H135I.Attributes.Add("onfocus", "this.select();")
            H132I.Attributes.Add("onfocus", "this.select();")
            H138I.Attributes.Add("onfocus", "this.select();")
            H131I.Attributes.Add("onfocus", "this.select();")
            H221I.Attributes.Add("onfocus", "this.select();")
            H133I.Attributes.Add("onfocus", "this.select();")
            H134I.Attributes.Add("onfocus", "this.select();")
            H222I.Attributes.Add("onfocus", "this.select();")
            H136I.Attributes.Add("onfocus", "this.select();")
            H137I.Attributes.Add("onfocus", "this.select();")
            H223I.Attributes.Add("onfocus", "this.select();")
            H139I.Attributes.Add("onfocus", "this.select();")
            H140I.Attributes.Add("onfocus", "this.select();")
            H152I.Attributes.Add("onfocus", "this.select();")
            H155I.Attributes.Add("onfocus", "this.select();")
            H158I.Attributes.Add("onfocus", "this.select();")
            H192I.Attributes.Add("onfocus", "this.select();")
            H195I.Attributes.Add("onfocus", "this.select();")
            H198I.Attributes.Add("onfocus", "this.select();")

            '年月度・都道府県コード・都道府県名表示項目セット
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' The fiscal year is passed as yyyyMMdd text to cm.GetWareki. Its result, followed by
            ' "年度" and the fixed form title, becomes the page heading.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(子ども･子育て支援金分･不均一賦課)"
            ' The "00" and "000" patterns pad the same way as d2 and d3 in the key. A prefecture
            ' of 7 shows as "07" and an insurer of 12 as "012".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")

            ' The padded code text is placed straight into the lookup condition. Prefecture 7
            ' gives "TCD = 07", which only works because the text comes from integer formatting
            ' and holds nothing but digits.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' Uses the overload that opens and closes its own connection. Its Boolean result is
            ' ignored, and a failure has already been shown to the user inside it.
            Data_Set()

            'カーソルを先頭のテキストボックスに移動
            For Each ctl As Object In Me.Page.Controls
                ' The search goes only two levels deep: the page's top-level controls and their
                ' direct children. A text box nested any deeper is never considered for focus.
                For Each ctl2 As Object In ctl.Controls
                    ' The type name must match TextBox exactly, so subclasses are skipped. AndAlso
                    ' keeps the late-bound Visible and ReadOnly reads from running on controls
                    ' that are not text boxes. Exit For leaves only the inner loop, so each
                    ' top-level container can still supply its own first match.
                    If ctl2.GetType().ToString() = "System.Web.UI.WebControls.TextBox" AndAlso ctl2.Visible = True AndAlso ctl2.ReadOnly = False Then
                        ctl2.Focus()
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Standalone load: it opens a connection, runs the select, fills the screen from the first row
    ''' and closes the connection. It returns True even when no row matches, leaving the boxes as
    ''' they were. On any exception it shows the message and returns False instead of throwing.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim ReadData As OdbcDataReader = Nothing
        Dim wSql As String = ""
        Dim db As OdbcDbIf = New OdbcDbIf
        Dim RtnCode As Boolean = False

        'SELECT句
        wSql = Sql_Select_Set()

        Try
            ' The connection values are fixed here. The -1 passed to both calls is handed through
            ' unchanged.
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            ReadData = db.ExecuteSql2(wSql, -1)

            ' Only the first row is read. Any further rows the select returns are ignored.
            If ReadData.HasRows() Then
                ReadData.Read()

                '画面にデータをセットする
                Call Gamen_Set(ReadData)

            End If

            ' On the success path, the connection is closed before the reader is disposed.
            db.Disconnect()
            ReadData.Dispose()

            ' The result becomes True only after the read and the cleanup have both finished
            ' without an exception.
            RtnCode = True

        Catch ex As Exception
            ' The reader is disposed only if ExecuteSql2 got as far as returning one. The
            ' connection is closed in every failure case before the message box call, so the
            ' caller just receives False.
            If ReadData IsNot Nothing Then ReadData.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try

        ' Returns False only when an exception was caught above.
        Return RtnCode

    End Function

    ''' <summary>
    ''' Same read as the parameterless overload, but on a connection the caller owns. It neither
    ''' connects nor disconnects, so the caller must open the connection first and close it
    ''' afterwards.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean

        Dim ReadData As OdbcDataReader = Nothing
        Dim wSql As String = ""
        Dim RtnCode As Boolean = False

        'デバック用データ取得
        Dim methodName As String = MethodBase.GetCurrentMethod.Name '自メソッド名

        'SELECT句
        wSql = Sql_Select_Set()

        Try

            ' The select text is built the same way as in the other overload, so both fill the
            ' screen from identical SQL.
            ReadData = db.ExecuteSql2(wSql, -1)

            ' No matching row is still a success: the screen is left unchanged and True is
            ' returned.
            If ReadData.HasRows() Then
                ReadData.Read()

                '画面にデータをセットする
                Call Gamen_Set(ReadData)

            End If

            ReadData.Dispose()

            RtnCode = True

        Catch ex As Exception
            ' The log entry records the client address, browser name plus version, user id, page
            ' name, this method's name, and the exception source and message. It uses the shared
            ' format string.
            Dim hostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browserdetail As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, hostAddress, browserdetail, guserid, "基024F4続画", methodName, ex.Source, ex.Message))
            ' The exception goes back to the caller, which decides what to do with its own
            ' connection.
            Throw ex
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' Saves the screen with three update statements, in order, on the caller's connection. If any
    ''' statement affects zero rows, the save stops with the "another user processed this"
    ''' exception. This method does not begin or end a transaction. On success, every session stamp
    ''' holds the new time value.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean

        Dim wSql As String = ""
        Dim RtnCode As Boolean = False
        Dim methodName As String = MethodBase.GetCurrentMethod.Name '自メソッド名

        Dim dtUpdate As DateTime = DateTime.Now
        ' The stamp is the current time as a 19-character "yyyy/MM/dd HH:mm:ss" string with the
        ' millisecond number appended, unpadded. Cutting it to 20 characters keeps only the first
        ' digit of that number. For example, 7 ms gives ":ss7", 456 ms gives ":ss4" and 45 ms
        ' gives ":ss4". The string always has at least 20 characters, so Substring cannot fail. It
        ' is set before the three update statements are built.
        gupdchk(0) = dtUpdate.ToString("yyyy/MM/dd HH:mm:ss") & dtUpdate.Millisecond   '次回更新チェック用
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try

            wSql = Sql_Update_Set_01()

            ' Zero affected rows is taken to mean another user changed the data first. The save
            ' stops here, and the second and third statements are never run.
            If db.ExecuteSql5(wSql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            wSql = Sql_Update_Set_02()

            ' The second statement runs only after the first has changed at least one row, and is
            ' checked the same way.
            If db.ExecuteSql5(wSql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            wSql = Sql_Update_Set_03()

            ' The third statement is checked the same way. Reaching the next line means all three
            ' changed rows.
            If db.ExecuteSql5(wSql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' All four stamps take the new value, so the next save compares against the time
            ' written by this one.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)
            ' The session entry is reassigned only after all three updates succeed. A failed save
            ' leaves it out of this step.
            Session("UpdChk") = gupdchk
            RtnCode = True

        Catch ex As Exception
            ' Logged with the same format as the read failure, then rethrown so the caller can
            ' undo work on its connection.
            Dim hostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browserdetail As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, hostAddress, browserdetail, guserid, "基024F4続画", methodName, ex.Source, ex.Message))
            Throw ex
        End Try

        Return RtnCode

    End Function

End Class
