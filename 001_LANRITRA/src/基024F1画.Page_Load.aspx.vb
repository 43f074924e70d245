' Code-behind for a Web Forms page that loads the first row of a query into its form for a fiscal
' year, prefecture number, insurer number and division taken from the session, and writes the form
' back with three update statements. Page_Load rejects requests without session parameters, copies
' those parameters into page fields and builds a composite key on every request. On the first
' request only, it locks a fixed set of grid cells, adds select-on-focus, fills the header and
' calls Data_Set. Data_Set has two forms: one opens and closes its own ODBC connection and reports
' errors on screen, the other runs on a caller's OdbcDbIf and logs then rethrows. Data_Update
' stamps the current time into the shared gupdchk array, runs the three updates, and puts the
' array back in session.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc

Partial Public Class 基024F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Page_Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ''-------------------------------------------------
        ''  セッションタイムアウトはログインへ遷移 
        ''-------------------------------------------------
        If Session("Param") Is Nothing Then
            ' Response.Redirect with only a URL ends the current response, so nothing below runs
            ' when the session has no "Param" entry. The Else branch can therefore assume a value
            ' is present.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' Every later step reads from this session object, and the CType fails unless it holds
            ' a ClsCommon.Param_Struct.
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If


        ''-------------------------------------------------
        ''  パラメータ取得 
        ''-------------------------------------------------
        guserid = pm.guserid
        ' These page-level fields are refreshed from the session on every request, postback or
        ' not. Data_Update and the error logging read them, for example guserid in each log line.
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

        ' The key concatenates fixed-width parts: four digits of the fiscal year, then year and
        ' month as six digits, then prefecture, insurer and division padded to 2, 3 and 2 digits,
        ' giving 17 characters. For example, prefecture 7, insurer 12 and division 3 contribute
        ' "07", "012" and "03". A value wider than its pad, such as insurer 1234, is not cut, so
        ' the key grows.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") +
                  gﾈﾝｹﾞﾂ.ToString("yyyyMM") +
                  gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") +
                  gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") +
                  gdiv.ToString("d2")

        ' gupdchk is replaced only when the session holds an array; otherwise the field keeps its
        ' prior value. Data_Update writes slots 0 to 3, so it needs this array to be present with
        ' at least four elements.
        If Not Session("UpdChk") Is Nothing Then
            gupdchk = DirectCast(Session("UpdChk"), String())
        End If

        ''-------------------------------------------------
        ''  読込み時処理 
        ''-------------------------------------------------
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"
            ' In lock mode the register and check buttons disappear, and the back button loses its
            ' confirmation prompt because there is nothing unsaved to warn about.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            ' NENDO is hidden yet still receives its Text below, so it carries the fiscal-year
            ' date in yyyy/MM/dd form within the page instead of showing it.
            NENDO.Visible = False

            ''-------------------------------------------------
            ''  ＩＮＰＵＴ属性をＲＥＡＤＯＮＬＹに設定　  ''
            ''-------------------------------------------------
            ''医療給付分
            H01601.ReadOnly = True
            ' Columns 01 to 04 of the same twelve row codes are locked, 48 cells in all. Cells
            ' with other row codes in these columns are not touched here.
            H02001.ReadOnly = True
            H02201.ReadOnly = True
            H02601.ReadOnly = True
            H04001.ReadOnly = True
            H09601.ReadOnly = True
            H01001.ReadOnly = True
            H05601.ReadOnly = True
            H06001.ReadOnly = True
            H06601.ReadOnly = True
            H08001.ReadOnly = True
            H11601.ReadOnly = True
            H01602.ReadOnly = True
            H02002.ReadOnly = True
            H02202.ReadOnly = True
            H02602.ReadOnly = True
            H04002.ReadOnly = True
            H09602.ReadOnly = True
            H01002.ReadOnly = True
            H05602.ReadOnly = True
            H06002.ReadOnly = True
            H06602.ReadOnly = True
            H08002.ReadOnly = True
            H11602.ReadOnly = True
            H01603.ReadOnly = True
            H02003.ReadOnly = True
            H02203.ReadOnly = True
            H02603.ReadOnly = True
            H04003.ReadOnly = True
            H09603.ReadOnly = True
            H01003.ReadOnly = True
            H05603.ReadOnly = True
            H06003.ReadOnly = True
            H06603.ReadOnly = True
            H08003.ReadOnly = True
            H11603.ReadOnly = True
            H01604.ReadOnly = True
            H02004.ReadOnly = True
            H02204.ReadOnly = True
            H02604.ReadOnly = True
            H04004.ReadOnly = True
            H09604.ReadOnly = True
            H01004.ReadOnly = True
            H05604.ReadOnly = True
            H06004.ReadOnly = True
            H06604.ReadOnly = True
            H08004.ReadOnly = True
            H11604.ReadOnly = True

            ''入力項目
            H013I.ReadOnly = True
            H014I.ReadOnly = True
            H015I.ReadOnly = True
            H016I.ReadOnly = True
            H017I.ReadOnly = True
            H018I.ReadOnly = True
            H019I.ReadOnly = True
            H020I.ReadOnly = True
            H011I.ReadOnly = True
            H012I.ReadOnly = True
            H024I.ReadOnly = True
            H025I.ReadOnly = True
            H022I.ReadOnly = True
            H023I.ReadOnly = True
            H026I.ReadOnly = True
            H037I.ReadOnly = True
            H038I.ReadOnly = True
            H039I.ReadOnly = True
            H040I.ReadOnly = True
            H093I.ReadOnly = True
            H094I.ReadOnly = True
            H095I.ReadOnly = True
            H096I.ReadOnly = True
            H053I.ReadOnly = True
            H054I.ReadOnly = True
            H055I.ReadOnly = True
            H056I.ReadOnly = True
            H057I.ReadOnly = True
            H058I.ReadOnly = True
            H059I.ReadOnly = True
            H060I.ReadOnly = True
            H063I.ReadOnly = True
            H064I.ReadOnly = True
            H065I.ReadOnly = True
            H066I.ReadOnly = True
            H077I.ReadOnly = True
            H078I.ReadOnly = True
            H079I.ReadOnly = True
            H080I.ReadOnly = True
            H113I.ReadOnly = True
            H114I.ReadOnly = True
            H115I.ReadOnly = True
            H116I.ReadOnly = True


            ''-------------------------------------------------
            ''  ＴＥＸＴにフォーカス取得時に全選択処理を追加　 ''
            ''-------------------------------------------------
            ''医療給付分
            H01301.Attributes.Add("onfocus", "this.select();")
            ' The script selects a box's whole content when it gets focus, so typing replaces the
            ' value instead of appending to it. It is added to all four columns of every row code,
            ' 180 cells. Because this runs only on the first request, it relies on WebControl
            ' attributes being kept in view state for postbacks.
            H01401.Attributes.Add("onfocus", "this.select();")
            H01501.Attributes.Add("onfocus", "this.select();")
            H01601.Attributes.Add("onfocus", "this.select();")
            H01701.Attributes.Add("onfocus", "this.select();")
            H01801.Attributes.Add("onfocus", "this.select();")
            H01901.Attributes.Add("onfocus", "this.select();")
            H02001.Attributes.Add("onfocus", "this.select();")
            H01101.Attributes.Add("onfocus", "this.select();")
            H01201.Attributes.Add("onfocus", "this.select();")
            H02201.Attributes.Add("onfocus", "this.select();")
            H02301.Attributes.Add("onfocus", "this.select();")
            H02401.Attributes.Add("onfocus", "this.select();")
            H02501.Attributes.Add("onfocus", "this.select();")
            H02601.Attributes.Add("onfocus", "this.select();")
            H03701.Attributes.Add("onfocus", "this.select();")
            H03801.Attributes.Add("onfocus", "this.select();")
            H03901.Attributes.Add("onfocus", "this.select();")
            H04001.Attributes.Add("onfocus", "this.select();")
            H09301.Attributes.Add("onfocus", "this.select();")
            H09401.Attributes.Add("onfocus", "this.select();")
            H09501.Attributes.Add("onfocus", "this.select();")
            H09601.Attributes.Add("onfocus", "this.select();")
            H01001.Attributes.Add("onfocus", "this.select();")
            H05301.Attributes.Add("onfocus", "this.select();")
            H05401.Attributes.Add("onfocus", "this.select();")
            H05501.Attributes.Add("onfocus", "this.select();")
            H05601.Attributes.Add("onfocus", "this.select();")
            H05701.Attributes.Add("onfocus", "this.select();")
            H05801.Attributes.Add("onfocus", "this.select();")
            H05901.Attributes.Add("onfocus", "this.select();")
            H06001.Attributes.Add("onfocus", "this.select();")
            H04101.Attributes.Add("onfocus", "this.select();")
            H06301.Attributes.Add("onfocus", "this.select();")
            H06401.Attributes.Add("onfocus", "this.select();")
            H06501.Attributes.Add("onfocus", "this.select();")
            H06601.Attributes.Add("onfocus", "this.select();")
            H07701.Attributes.Add("onfocus", "this.select();")
            H07801.Attributes.Add("onfocus", "this.select();")
            H07901.Attributes.Add("onfocus", "this.select();")
            H08001.Attributes.Add("onfocus", "this.select();")
            H11301.Attributes.Add("onfocus", "this.select();")
            H11401.Attributes.Add("onfocus", "this.select();")
            H11501.Attributes.Add("onfocus", "this.select();")
            H11601.Attributes.Add("onfocus", "this.select();")
            H01302.Attributes.Add("onfocus", "this.select();")
            H01402.Attributes.Add("onfocus", "this.select();")
            H01502.Attributes.Add("onfocus", "this.select();")
            H01602.Attributes.Add("onfocus", "this.select();")
            H01702.Attributes.Add("onfocus", "this.select();")
            H01802.Attributes.Add("onfocus", "this.select();")
            H01902.Attributes.Add("onfocus", "this.select();")
            H02002.Attributes.Add("onfocus", "this.select();")
            H01102.Attributes.Add("onfocus", "this.select();")
            H01202.Attributes.Add("onfocus", "this.select();")
            H02202.Attributes.Add("onfocus", "this.select();")
            H02302.Attributes.Add("onfocus", "this.select();")
            H02402.Attributes.Add("onfocus", "this.select();")
            H02502.Attributes.Add("onfocus", "this.select();")
            H02602.Attributes.Add("onfocus", "this.select();")
            H03702.Attributes.Add("onfocus", "this.select();")
            H03802.Attributes.Add("onfocus", "this.select();")
            H03902.Attributes.Add("onfocus", "this.select();")
            H04002.Attributes.Add("onfocus", "this.select();")
            H09302.Attributes.Add("onfocus", "this.select();")
            H09402.Attributes.Add("onfocus", "this.select();")
            H09502.Attributes.Add("onfocus", "this.select();")
            H09602.Attributes.Add("onfocus", "this.select();")
            H01002.Attributes.Add("onfocus", "this.select();")
            H05302.Attributes.Add("onfocus", "this.select();")
            H05402.Attributes.Add("onfocus", "this.select();")
            H05502.Attributes.Add("onfocus", "this.select();")
            H05602.Attributes.Add("onfocus", "this.select();")
            H05702.Attributes.Add("onfocus", "this.select();")
            H05802.Attributes.Add("onfocus", "this.select();")
            H05902.Attributes.Add("onfocus", "this.select();")
            H06002.Attributes.Add("onfocus", "this.select();")
            H04102.Attributes.Add("onfocus", "this.select();")
            H06302.Attributes.Add("onfocus", "this.select();")
            H06402.Attributes.Add("onfocus", "this.select();")
            H06502.Attributes.Add("onfocus", "this.select();")
            H06602.Attributes.Add("onfocus", "this.select();")
            H07702.Attributes.Add("onfocus", "this.select();")
            H07802.Attributes.Add("onfocus", "this.select();")
            H07902.Attributes.Add("onfocus", "this.select();")
            H08002.Attributes.Add("onfocus", "this.select();")
            H11302.Attributes.Add("onfocus", "this.select();")
            H11402.Attributes.Add("onfocus", "this.select();")
            H11502.Attributes.Add("onfocus", "this.select();")
            H11602.Attributes.Add("onfocus", "this.select();")
            H01303.Attributes.Add("onfocus", "this.select();")
            H01403.Attributes.Add("onfocus", "this.select();")
            H01503.Attributes.Add("onfocus", "this.select();")
            H01603.Attributes.Add("onfocus", "this.select();")
            H01703.Attributes.Add("onfocus", "this.select();")
            H01803.Attributes.Add("onfocus", "this.select();")
            H01903.Attributes.Add("onfocus", "this.select();")
            H02003.Attributes.Add("onfocus", "this.select();")
            H01103.Attributes.Add("onfocus", "this.select();")
            H01203.Attributes.Add("onfocus", "this.select();")
            H02203.Attributes.Add("onfocus", "this.select();")
            H02303.Attributes.Add("onfocus", "this.select();")
            H02403.Attributes.Add("onfocus", "this.select();")
            H02503.Attributes.Add("onfocus", "this.select();")
            H02603.Attributes.Add("onfocus", "this.select();")
            H03703.Attributes.Add("onfocus", "this.select();")
            H03803.Attributes.Add("onfocus", "this.select();")
            H03903.Attributes.Add("onfocus", "this.select();")
            H04003.Attributes.Add("onfocus", "this.select();")
            H09303.Attributes.Add("onfocus", "this.select();")
            H09403.Attributes.Add("onfocus", "this.select();")
            H09503.Attributes.Add("onfocus", "this.select();")
            H09603.Attributes.Add("onfocus", "this.select();")
            H01003.Attributes.Add("onfocus", "this.select();")
            H05303.Attributes.Add("onfocus", "this.select();")
            H05403.Attributes.Add("onfocus", "this.select();")
            H05503.Attributes.Add("onfocus", "this.select();")
            H05603.Attributes.Add("onfocus", "this.select();")
            H05703.Attributes.Add("onfocus", "this.select();")
            H05803.Attributes.Add("onfocus", "this.select();")
            H05903.Attributes.Add("onfocus", "this.select();")
            H06003.Attributes.Add("onfocus", "this.select();")
            H04103.Attributes.Add("onfocus", "this.select();")
            H06303.Attributes.Add("onfocus", "this.select();")
            H06403.Attributes.Add("onfocus", "this.select();")
            H06503.Attributes.Add("onfocus", "this.select();")
            H06603.Attributes.Add("onfocus", "this.select();")
            H07703.Attributes.Add("onfocus", "this.select();")
            H07803.Attributes.Add("onfocus", "this.select();")
            H07903.Attributes.Add("onfocus", "this.select();")
            H08003.Attributes.Add("onfocus", "this.select();")
            H11303.Attributes.Add("onfocus", "this.select();")
            H11403.Attributes.Add("onfocus", "this.select();")
            H11503.Attributes.Add("onfocus", "this.select();")
            H11603.Attributes.Add("onfocus", "this.select();")
            H01304.Attributes.Add("onfocus", "this.select();")
            H01404.Attributes.Add("onfocus", "this.select();")
            H01504.Attributes.Add("onfocus", "this.select();")
            H01604.Attributes.Add("onfocus", "this.select();")
            H01704.Attributes.Add("onfocus", "this.select();")
            H01804.Attributes.Add("onfocus", "this.select();")
            H01904.Attributes.Add("onfocus", "this.select();")
            H02004.Attributes.Add("onfocus", "this.select();")
            H01104.Attributes.Add("onfocus", "this.select();")
            H01204.Attributes.Add("onfocus", "this.select();")
            H02204.Attributes.Add("onfocus", "this.select();")
            H02304.Attributes.Add("onfocus", "this.select();")
            H02404.Attributes.Add("onfocus", "this.select();")
            H02504.Attributes.Add("onfocus", "this.select();")
            H02604.Attributes.Add("onfocus", "this.select();")
            H03704.Attributes.Add("onfocus", "this.select();")
            H03804.Attributes.Add("onfocus", "this.select();")
            H03904.Attributes.Add("onfocus", "this.select();")
            H04004.Attributes.Add("onfocus", "this.select();")
            H09304.Attributes.Add("onfocus", "this.select();")
            H09404.Attributes.Add("onfocus", "this.select();")
            H09504.Attributes.Add("onfocus", "this.select();")
            H09604.Attributes.Add("onfocus", "this.select();")
            H01004.Attributes.Add("onfocus", "this.select();")
            H05304.Attributes.Add("onfocus", "this.select();")
            H05404.Attributes.Add("onfocus", "this.select();")
            H05504.Attributes.Add("onfocus", "this.select();")
            H05604.Attributes.Add("onfocus", "this.select();")
            H05704.Attributes.Add("onfocus", "this.select();")
            H05804.Attributes.Add("onfocus", "this.select();")
            H05904.Attributes.Add("onfocus", "this.select();")
            H06004.Attributes.Add("onfocus", "this.select();")
            H04104.Attributes.Add("onfocus", "this.select();")
            H06304.Attributes.Add("onfocus", "this.select();")
            H06404.Attributes.Add("onfocus", "this.select();")
            H06504.Attributes.Add("onfocus", "this.select();")
            H06604.Attributes.Add("onfocus", "this.select();")
            H07704.Attributes.Add("onfocus", "this.select();")
            H07804.Attributes.Add("onfocus", "this.select();")
            H07904.Attributes.Add("onfocus", "this.select();")
            H08004.Attributes.Add("onfocus", "this.select();")
            H11304.Attributes.Add("onfocus", "this.select();")
            H11404.Attributes.Add("onfocus", "this.select();")
            H11504.Attributes.Add("onfocus", "this.select();")
            H11604.Attributes.Add("onfocus", "this.select();")

            ''入力項目
            H013I.Attributes.Add("onfocus", "this.select();")
            ' The input-row cells get the same handler even though they were all made read-only
            ' above. Selecting text still works in a read-only box.
            H014I.Attributes.Add("onfocus", "this.select();")
            H015I.Attributes.Add("onfocus", "this.select();")
            H016I.Attributes.Add("onfocus", "this.select();")
            H017I.Attributes.Add("onfocus", "this.select();")
            H018I.Attributes.Add("onfocus", "this.select();")
            H019I.Attributes.Add("onfocus", "this.select();")
            H020I.Attributes.Add("onfocus", "this.select();")
            H011I.Attributes.Add("onfocus", "this.select();")
            H012I.Attributes.Add("onfocus", "this.select();")
            H024I.Attributes.Add("onfocus", "this.select();")
            H025I.Attributes.Add("onfocus", "this.select();")
            H022I.Attributes.Add("onfocus", "this.select();")
            H023I.Attributes.Add("onfocus", "this.select();")
            H026I.Attributes.Add("onfocus", "this.select();")
            H037I.Attributes.Add("onfocus", "this.select();")
            H038I.Attributes.Add("onfocus", "this.select();")
            H039I.Attributes.Add("onfocus", "this.select();")
            H040I.Attributes.Add("onfocus", "this.select();")
            H093I.Attributes.Add("onfocus", "this.select();")
            H094I.Attributes.Add("onfocus", "this.select();")
            H095I.Attributes.Add("onfocus", "this.select();")
            H096I.Attributes.Add("onfocus", "this.select();")
            H053I.Attributes.Add("onfocus", "this.select();")
            H054I.Attributes.Add("onfocus", "this.select();")
            H055I.Attributes.Add("onfocus", "this.select();")
            H056I.Attributes.Add("onfocus", "this.select();")
            H057I.Attributes.Add("onfocus", "this.select();")
            H058I.Attributes.Add("onfocus", "this.select();")
            H059I.Attributes.Add("onfocus", "this.select();")
            H060I.Attributes.Add("onfocus", "this.select();")
            H063I.Attributes.Add("onfocus", "this.select();")
            H064I.Attributes.Add("onfocus", "this.select();")
            H065I.Attributes.Add("onfocus", "this.select();")
            H066I.Attributes.Add("onfocus", "this.select();")
            H077I.Attributes.Add("onfocus", "this.select();")
            H078I.Attributes.Add("onfocus", "this.select();")
            H079I.Attributes.Add("onfocus", "this.select();")
            H080I.Attributes.Add("onfocus", "this.select();")
            H113I.Attributes.Add("onfocus", "this.select();")
            H114I.Attributes.Add("onfocus", "this.select();")
            H115I.Attributes.Add("onfocus", "this.select();")
            H116I.Attributes.Add("onfocus", "this.select();")

            ' The round-trip yyyy/MM/dd form is kept here, separate from the heading, which uses
            ' the yyyyMMdd form passed to cm.GetWareki.
            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' The heading is the string returned by cm.GetWareki for the fiscal-year date,
            ' followed by a fixed title for the insurance-base stabilisation contribution table,
            ' child and child-rearing support portion, non-uniform levy.
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表(子ども・子育て支援金分・不均一賦課)"

            ' Zero-padding turns 7 into "07" and 12 into "012". These strings go straight into the
            ' filter text of the two lookups below, so the condition reads like "TCD = 07".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The lookups run only on the first request. On postbacks, the name labels keep their
            ' text through view state.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + HCD.Text, "")
            ''-------------------------------------------------
            ''  画面初期値セット 
            ''-------------------------------------------------
            Data_Set()

            ''-------------------------------------------------
            ''  フォーカスセット 
            ''-------------------------------------------------
            For Each ctl As Object In Page.Controls
                ' Option Strict Off allows the late-bound Controls, Visible, ReadOnly and Focus
                ' calls on Object. Only controls two levels below the page are inspected, so text
                ' boxes nested deeper are never candidates.
                For Each c As Object In ctl.Controls
                    ' The type is compared by its full name string, so a subclass of TextBox does
                    ' not match.
                    If (c.GetType().ToString() = "System.Web.UI.WebControls.TextBox") Then
                        ' Read-only cells are skipped, so among the grid cells only the unlocked
                        ' ones can receive focus.
                        If (c.Visible = True) And (c.ReadOnly = False) Then
                            c.Focus()
                            ' Exit For leaves only the inner loop, so the outer loop goes on and
                            ' each top-level control can yield one Focus call. A later Focus call
                            ' replaces an earlier one.
                            Exit For
                        End If
                    End If
                Next c
            Next ctl

        End If

    End Sub

#Region " 画面表示(データセット)処理 "

    ''' <summary>
    ''' データセットボタン押下時処理
    ''' </summary>
    ''' <returns>Data_Set</returns>
    ''' <remarks></remarks>
    Private Function Data_Set() As Boolean
        ' Opens its own connection, runs the select, and hands only the first row to Gamen_Set. An
        ' empty result leaves the form unchanged and still returns True. On any exception it
        ' disposes the reader, closes the connection, shows the message through JMsgBox and
        ' returns False without rethrowing. Page_Load ignores the result.
        Dim dbreader As OdbcDataReader = Nothing    ''ＤＢ制御               
        Dim strSQL As String = ""                   ''ＳＱＬ文
        ' The connection object is created before the Try block, so the Catch block can call
        ' Disconnect on it even when Connect itself threw.
        Dim db1 As OdbcDbIf = New OdbcDbIf
        Dim rtn As Boolean = False                  ''関数戻り値

        ''-------------------------------------------------
        ''  データセット用ＳＱＬ文セット 
        ''-------------------------------------------------
        strSQL = Sql_Select_Set()

        ''-------------------------------------------------
        ''  データセット処理 
        ''-------------------------------------------------
        Try
            ''ＤＢ接続
            db1.Connect("kokuho", "kokuho", "kokuho", -1)

            ''ＳＱＬ実行
            dbreader = db1.ExecuteSql2(strSQL, -1)

            ''ＳＱＬ結果  
            If dbreader.HasRows Then

                ''1行目
                dbreader.Read()

                ''取得データ画面セット 
                Gamen_Set(dbreader)


            End If

            ''ＤＢ切断
            db1.Disconnect()

            ' On this path the connection is closed before the reader is disposed. The overload
            ' below keeps the connection open and only disposes the reader.
            dbreader.Dispose()


            ''正常処理終了
            rtn = True

        Catch ex As Exception
            ' dbreader is still Nothing when Connect or ExecuteSql2 throws, which is why it is
            ' checked. Disconnect is called in every case.
            If dbreader IsNot Nothing Then dbreader.Dispose()
            db1.Disconnect()
            JMsgBox("Data_Set", ex.Message)

        End Try

        ' rtn is True only if every step inside Try completed.
        Return rtn
    End Function
    ''' <summary>
    ''' データセットボタン押下時処理
    ''' </summary>
    ''' <returns>Data_Set</returns>
    ''' <remarks></remarks>
    Private Function Data_Set(db As OdbcDbIf) As Boolean
        ' This overload runs the same select on the caller's OdbcDbIf and never connects or
        ' disconnects, so the caller owns the connection's lifetime. Errors are logged and
        ' rethrown, so it either returns True or throws.
        Dim dbreader As OdbcDataReader = Nothing    ''ＤＢ制御               
        Dim strSQL As String = ""                   ''ＳＱＬ文
        Dim rtn As Boolean = False                  ''関数戻り値

        ' GetCurrentMethod here yields "Data_Set", which goes into the log line together with the
        ' page name.
        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name    ''関数名取得
        '''-------------------------------------------------
        '''  データセット用ＳＱＬ文セット 
        '''-------------------------------------------------
        strSQL = Sql_Select_Set()

        '''-------------------------------------------------
        '''  データセット処理 
        '''-------------------------------------------------
        Try

            '''ＳＱＬ実行
            dbreader = db.ExecuteSql2(strSQL, -1)

            '''ＳＱＬ結果  
            If dbreader.HasRows Then

                ''1行目
                dbreader.Read()

                ''取得データ画面セット 
                Gamen_Set(dbreader)


            End If

            ' Disposing the reader here releases it while the caller's connection stays open for
            ' further statements.
            dbreader.Dispose()


            ''正常処理終了
            rtn = True

        Catch ex As Exception
            ' The log line is built from the client address, the browser name joined with its
            ' version, the user id, the page name, the method name, and the exception's source and
            ' message. These fill the format string taken from cm.ErrorLogMessageFormat.
            Dim UserIpAddress = System.Web.HttpContext.Current.Request.UserHostAddress          ''ユーザーのIPアドレスの取得

            ''エラー出力設定
            Dim UsBrowser = Request.Browser.Browser & Request.Browser.Version   ''使用ブラウザー名及びバージョンの取得

            ''エラー出力
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, UserIpAddress, UsBrowser, guserid, "基024F1画", MethodName, ex.Source, ex.Message))

            ' Rethrowing hands the decision to the caller, so a failure here is reported both in
            ' the log and by whatever the caller does with the exception.
            Throw ex


        End Try
        ' This line is reached only through the success path, so the value returned is always
        ' True.
        Return rtn
    End Function
    ''' <summary>
    ''' データセットボタン押下時処理
    ''' </summary>
    ''' <returns>Data_Update</returns>
    ''' <remarks></remarks>
    Private Function Data_Update(db As OdbcDbIf) As Boolean
        ' Runs three update statements on the caller's OdbcDbIf, in fixed order, after stamping
        ' the current time into gupdchk(0). A statement whose execution returns zero is turned
        ' into an exception. This method does not commit or roll back, so what happens to earlier
        ' statements when a later one fails is left to the owner of the passed connection.
        Dim strSQL As String = ""                   ''ＳＱＬ文
        Dim rtn As Boolean = False                  ''関数戻り値

        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name    ''関数名取得

        ''-------------------------------------------------
        ''  更新用ＳＱＬ文セット 
        ''-------------------------------------------------
        ''現在のデータの時間情報を取得

        Dim wkDate = System.DateTime.Now
        ' The stamp is "yyyy/MM/dd HH:mm:ss", which is 19 characters, with the millisecond count
        ' appended unpadded, so it has 20 to 22 characters. It is set before any SQL string is
        ' built below.
        gupdchk(0) = wkDate.ToString("yyyy/MM/dd HH:mm:ss") & wkDate.Millisecond
        ' Keeping 20 characters leaves only the first millisecond digit. For example, 457 ms gives
        ' "...:ss4", while 7 ms and 700 ms both give "...:ss7". The call cannot run past the end,
        ' because the string is always at least 20 characters long.
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        ''-------------------------------------------------
        ''  データ更新処理 
        ''-------------------------------------------------
        Try

            ''''-------------------------------------------------
            ''''  情報提供負担金 
            ''''-------------------------------------------------
            strSQL = Sql_Update_Set_01()

            ''更新SQL実行
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                ' A zero return from ExecuteSql5 is treated as another user having processed the
                ' data first. The message tells the user to return to the menu, and the statements
                ' after it are not run.
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ''''-------------------------------------------------
            ''''  出産育児一時金 
            ''''-------------------------------------------------
            strSQL = Sql_Update_Set_02()

            ''更新SQL実行
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                ' Same zero-return check for the second statement. The first statement has already
                ' executed on the passed connection by this point.
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ''''-------------------------------------------------
            ''''  後期高齢 支援金納付額
            ''''-------------------------------------------------
            strSQL = Sql_Update_Set_03()

            ''更新SQL実行
            If db.ExecuteSql5(strSQL, -1) = 0 Then
                ' Same check for the third statement. Only when all three pass is the new stamp
                ' spread to the other slots.
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If


            ' Slots 1 to 3 take the same stamp as slot 0, so after a successful save all four
            ' slots hold one value.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)
            ' The array goes back into session so the next request's Page_Load reloads it with the
            ' new stamp. On failure this line is skipped, and only gupdchk(0) has changed.
            Session("UpdChk") = gupdchk

            ''正常処理終了
            rtn = True

        Catch ex As Exception
            Dim UserIpAddress = System.Web.HttpContext.Current.Request.UserHostAddress          ''ユーザーのIPアドレスの取得

            ''エラー出力設定
            Dim UsBrowser = Request.Browser.Browser & Request.Browser.Version   ''使用ブラウザー名及びバージョンの取得

            ''エラー出力
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, UserIpAddress, UsBrowser, guserid, "基024F1画", MethodName, ex.Source, ex.Message))

            ' The caller sees the original exception, including the "another user" message from
            ' the zero-return checks, after it has been logged here.
            Throw ex


        End Try

        ' As in Data_Set, the method either returns True here or has already thrown.
        Return rtn
    End Function

#End Region

End Class
