' Code-behind for a page that shows one database row of amount fields and saves edits back to it.
' Page_Load checks the session, copies the session parameters into class fields on every request,
' and does the one-time screen setup on the first request. That setup makes every amount box
' read-only, fills in the headings and calls Data_Set, which runs the query from Sql_Select_Set
' and passes the first row to Gamen_Set. Data_Update runs the three statements from
' Sql_Update_Set_01 to _03 on a connection the caller supplies, and then stores a new update stamp
' in the session array that Page_Load reads on the next request.
Imports System.Data.Odbc
Imports System.Reflection
Imports System.Web

Partial Class 基024F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, postbacks included, so the parameter fields are always refreshed
    ''' before any control event handler runs later in the page life cycle. Everything else here
    ''' happens only on the first request and relies on view state to persist across postbacks.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' These are Object variables, so the focus loop uses late binding to read Controls,
        ' Visible and ReadOnly on any control without a cast.
        Dim ctl As Object
        Dim child As Object
        Dim buf As String

        'セッションチェック
        If Session("Param") Is Nothing Then
            ' Response.Redirect with only a URL ends the response, so the code after this line
            ' does not run for a request that has no session.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            'パラメータの取得
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' The copied fields are what the other methods and the SQL builders read. Changing a value
        ' in pm after this point has no effect on them for the current request.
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
        ' This builds a fixed-width key by concatenation: the fiscal-year year (4 digits), the
        ' year-month (6), the prefecture code padded to 2, the insurer code padded to 3 and the
        ' division padded to 2. For example, prefecture 5, insurer 7 and division 3 give the
        ' segments "05", "007" and "03".
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") & gﾈﾝｹﾞﾂ.ToString("yyyyMM") & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") & gdiv.ToString("d2")
        ' When the session has no UpdChk entry, gupdchk keeps whatever value the field already
        ' holds, and Data_Update writes into it by index.
        If Not (Session("UpdChk") Is Nothing) Then
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' Control properties set inside this block (OnClientClick, Visible, ReadOnly, Attributes
        ' and Text) are kept in view state, so they are not set again on postback.
        If (Not IsPostBack) Then

            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            '更新ロックされていれば、更新系のボタンを使用不能とする。
            If (pm.gLock = 1) Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            'Form起動時初期設定
            NENDO.Visible = False

            '集約保険料の金額項目に属性を付与
            H09201.ReadOnly = True
            ' An ASP.NET TextBox with ReadOnly set ignores posted changes to its value. The amount
            ' boxes therefore keep what Gamen_Set put in them, carried through view state, rather
            ' than anything edited in the browser.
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
            ' The same field codes repeat in the same order for suffix 02, then 03 and 04. A field
            ' added to one suffix group must also be added to the other groups and to the matching
            ' onfocus block below.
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

            'その他事業勘定の金額項目に属性を付与
            H092I.ReadOnly = True
            ' The "I" group uses the same codes as the numbered groups, except 010, and lists them
            ' in a slightly different order.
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

            '集約保険料の金額項目に属性を付与
            H09201.Attributes.Add("onfocus", "this.select();")
            ' The onfocus handler selects the box's whole content when it gets focus. It is added
            ' whether or not the box is read-only.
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

            'その他事業勘定の金額項目に属性を付与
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

            ' NENDO is hidden, so it is not rendered. It still carries the fiscal-year date as a
            ' yyyy/MM/dd string in view state.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' The heading takes the fiscal year's Japanese era year from cm.GetWareki, using the
            ' date as yyyyMMdd, and appends the fixed title text.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤安定負担金繰入金額算出基礎表(子ども･子育て支援金分･不均一賦課)"
            ' The codes are zero-padded, so 5 becomes "05" and 7 becomes "007". These padded texts
            ' then become part of the lookup conditions below.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The lookup condition is built by concatenating the code text, giving for example
            ' "TCD = 05". The name label is filled from the column named in the second argument of
            ' the master-table lookup.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' This overload opens and closes its own connection. A failure here shows a message
            ' box instead of throwing, so the rest of Page_Load still runs.
            Data_Set()

            ' The loop looks only at top-level page controls and their direct children. Exit For
            ' leaves only the inner loop, so each top-level container that has a visible, editable
            ' TextBox calls Focus again. All the amount boxes were made read-only above, so none
            ' of them ever qualifies.
            For Each ctl In Me.Page.Controls
                For Each child In ctl.Controls
                    buf = child.GetType.ToString
                    ' The exact type-name match leaves out classes derived from TextBox. Checking
                    ' the type first also means ReadOnly is read only on objects that have that
                    ' property.
                    If buf = "System.Web.UI.WebControls.TextBox" Then
                        If child.Visible = True And child.ReadOnly = False Then
                            child.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next

        End If
    End Sub

    ''' <summary>
    ''' This overload is for the first page load. It manages its own connection and returns False on
    ''' any error. It also returns True when the query finds no row, in which case the screen fields
    ''' stay empty.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim dbReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim DB As New OdbcDbIf
        ' Assigning False to the function name sets the default return value. It is only changed
        ' to True after the read and Gamen_Set have both finished.
        Data_Set = False

        strSQL = Sql_Select_Set()

        Try

            DB.Connect("kokuho", "kokuho", "<password>", -1)
            dbReader = DB.ExecuteSql2(strSQL, -1)
            ' Only the first row is used. Any further rows from Sql_Select_Set are ignored.
            If dbReader.HasRows Then
                dbReader.Read()
                Gamen_Set(dbReader)
            End If
            DB.Disconnect()

            dbReader.Dispose()

            Data_Set = True

            '2017/8/10 標準版 ADD ----------------------------------------------------------------------------------
        Catch ex As Exception
            ' The reader is still Nothing if the failure happened before the query returned, which
            ' is why it is checked before Dispose is called.
            If dbReader IsNot Nothing Then dbReader.Dispose()
            DB.Disconnect()
            ' The error goes to the user through JMsgBox instead of the error log. The function
            ' then returns the False it started with.
            JMsgBox("Data_Set", ex.Message)
            '--------------------------------------------------------------------------------------------------------------
        Finally
        End Try
    End Function

    '   引数 :  db  DBIFオブジェクト
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        ' This overload uses a connection the caller owns and leaves it open. On failure it writes
        ' an error log entry with the client address, browser, user and method name, then
        ' rethrows. It therefore either returns True or throws; it never returns False.
        Dim OraReader As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim returnValue As Boolean = False
        Dim methodName As String

        ' The method name is taken by reflection so the log entry names this method without a
        ' hard-coded string.
        methodName = MethodBase.GetCurrentMethod.Name

        strSQL = Sql_Select_Set()
        Try
            ' As in the other overload, only the first row reaches Gamen_Set. An empty result
            ' still counts as success.
            OraReader = db.ExecuteSql2(strSQL, -1)
            If OraReader.HasRows Then
                OraReader.Read()
                Gamen_Set(OraReader)
            End If
            OraReader.Dispose()

            returnValue = True
        Catch ex As Exception
            ' The client address comes from HttpContext.Current and the browser from the page's
            ' Request. Both refer to the current request.
            Dim ipaddress As String = HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipaddress, browser, guserid, "基024F4画", methodName, ex.Source, ex.Message))
            Throw ex
        Finally
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' This runs the three update statements in order on the caller's connection. If any of them
    ''' changes no rows, it throws a message telling the user that another user has processed the
    ''' data and to return to the menu. It returns True or throws, never False. Nothing here undoes
    ''' an earlier statement that succeeded when a later one throws.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim strSQL As String = ""
        Dim returnValue As Boolean = False
        Dim cnt As Integer
        Dim methodName As String                             'Errログ対応 '2017/12/8 RESERVE ADD
        Dim updDate As Date

        methodName = MethodBase.GetCurrentMethod.Name               'Errログ対応 '2017/12/8 RESERVE ADD

        updDate = DateTime.Now
        ' The new stamp is written into slot 0 before any SQL builder runs, so the builders see it
        ' in gupdchk. This assumes gupdchk was already filled from the session in Page_Load,
        ' because the code writes into it by index.
        gupdchk(0) = updDate.ToString("yyyy/MM/dd HH:mm:ss") & updDate.Millisecond
        ' The formatted time is 19 characters, followed by the millisecond value with no padding,
        ' and only the first 20 characters are kept. Milliseconds 45 give 21 characters and keep
        ' "4"; milliseconds 5 give exactly 20 and keep "5". A result is always at least 20
        ' characters, so Substring never runs past the end.
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try

            strSQL = Sql_Update_Set_01()
            ' ExecuteSql5 returns an affected-row count. A count of zero is treated as a conflict,
            ' not as an empty update.
            cnt = db.ExecuteSql5(strSQL, -1)
            If cnt = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            strSQL = Sql_Update_Set_02()
            cnt = db.ExecuteSql5(strSQL, -1)
            If cnt = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            strSQL = Sql_Update_Set_03()
            cnt = db.ExecuteSql5(strSQL, -1)
            If cnt = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Slots 1 to 3 get the new stamp only after all three statements have succeeded. A
            ' failed update leaves only slot 0 changed and does not write the array back to the
            ' session.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)
            ' Storing the array makes the new stamps the ones Page_Load loads into gupdchk on the
            ' next request.
            Session("UpdChk") = gupdchk

            returnValue = True

            'Errログ対応 '2017/12/10 RESERVE ADD ------------------------------------------------------------------
        Catch ex As Exception
            ' The log entry uses the same format and fields as in Data_Set. The exception is
            ' rethrown so the caller can see that the update failed and react to it.
            Dim ipaddress As String = HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipaddress, browser, guserid, "基024F4画", methodName, ex.Source, ex.Message))
            Throw ex
            '------------------------------------------------------------------------------------------------------------
        Finally
        End Try
        ' This is only reached after all three updates succeed, so the returned value is always
        ' True.
        Return returnValue
    End Function
End Class
