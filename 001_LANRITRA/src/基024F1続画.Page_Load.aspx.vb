' Backs the follow-on entry screen of a basic-contribution calculation table, split into four
' numbered column sets (suffixes 01 to 04) plus a set of fields ending in I. Page_Load restores
' the session parameter block into page fields, builds a composite check key, and restores the
' update-stamp array. On first render it locks computed fields, adds select-on-focus, fills the
' header and loads one database row through Data_Set. Data_Set comes as a self-connecting overload
' and an overload that uses the caller's connection. Data_Update runs three UPDATE statements on
' the caller's connection, then saves fresh update stamps to the session for later requests.
Imports System.Data.Odbc

Partial Public Class 基024F1続画
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Runs on every request, postbacks included, so the parameter copy, check key and stamp
    ''' restore below are redone each time; only the block under Not IsPostBack is
    ''' first-render-only.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' A missing Param entry is treated as an expired session; Response.Redirect with a single
        ' argument ends the response, so the lines after it do not run for that request.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' The session holds the parameter block set by earlier screens; every g-prefixed field
            ' below is copied from it and is valid only for this request.
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' These copies feed the heading, the master lookups and the check key, and guserid is also
        ' written into the error log lines of the db overloads.
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ  '道府県
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ  '健保
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ '請求年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ '年度用日付保持
        gdiv = pm.gdiv  '次へ処理
        gmenu = pm.gmenu
        '非表示項目セット
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' The key joins fixed-width parts: four-digit year from gﾈﾝﾄﾞ, six-digit year and month
        ' from gﾈﾝｹﾞﾂ, then prefecture, insurer and gdiv zero-padded to 2, 3 and 2 digits, 17
        ' characters in all; for example prefecture 7, insurer 12 and gdiv 1 end the key with 07,
        ' 012 and 01.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")

        ' The stamp array is restored only when the session has it; Data_Update writes indices 0
        ' to 3, so it needs an array of at least four elements.
        If Session("UpdChk") IsNot Nothing Then
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' Everything below runs only on the first GET, because ViewState keeps control settings
        ' and values across postbacks.
        If Not Page.IsPostBack Then

            ' The browser confirm makes leaving without registering a deliberate choice; returning
            ' false from it cancels the postback.
            Me.戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ''20180723
            If pm.gLock = 1 Then
                ' When gLock is 1 the screen becomes view-only: the register and check buttons are
                ' hidden and the back button loses its prompt, since nothing can be left unsaved.
                Me.登録ボタン.Visible = False
                Me.ﾁｪｯｸボタン.Visible = False
                Me.戻るボタン.OnClientClick = ""
            End If

            ' NENDO holds the fiscal-year date as text for the page but is not shown.
            Me.NENDO.Visible = False

            ' These boxes in each of the four column sets are made read-only for entry; ASP.NET
            ' also does not load posted values into a ReadOnly TextBox, so text a script writes
            ' into them on the client does not reach the server on postback.
            Me.H01601.ReadOnly = True
            Me.H02001.ReadOnly = True
            Me.H02201.ReadOnly = True
            Me.H02601.ReadOnly = True
            Me.H04001.ReadOnly = True
            Me.H09601.ReadOnly = True
            Me.H01001.ReadOnly = True
            Me.H05601.ReadOnly = True
            Me.H06001.ReadOnly = True
            Me.H06601.ReadOnly = True
            Me.H08001.ReadOnly = True
            Me.H11601.ReadOnly = True

            Me.H01602.ReadOnly = True
            Me.H02002.ReadOnly = True
            Me.H02202.ReadOnly = True
            Me.H02602.ReadOnly = True
            Me.H04002.ReadOnly = True
            Me.H09602.ReadOnly = True
            Me.H01002.ReadOnly = True
            Me.H05602.ReadOnly = True
            Me.H06002.ReadOnly = True
            Me.H06602.ReadOnly = True
            Me.H08002.ReadOnly = True
            Me.H11602.ReadOnly = True

            Me.H01603.ReadOnly = True
            Me.H02003.ReadOnly = True
            Me.H02203.ReadOnly = True
            Me.H02603.ReadOnly = True
            Me.H04003.ReadOnly = True
            Me.H09603.ReadOnly = True
            Me.H01003.ReadOnly = True
            Me.H05603.ReadOnly = True
            Me.H06003.ReadOnly = True
            Me.H06603.ReadOnly = True
            Me.H08003.ReadOnly = True
            Me.H11603.ReadOnly = True

            Me.H01604.ReadOnly = True
            Me.H02004.ReadOnly = True
            Me.H02204.ReadOnly = True
            Me.H02604.ReadOnly = True
            Me.H04004.ReadOnly = True
            Me.H09604.ReadOnly = True
            Me.H01004.ReadOnly = True
            Me.H05604.ReadOnly = True
            Me.H06004.ReadOnly = True
            Me.H06604.ReadOnly = True
            Me.H08004.ReadOnly = True
            Me.H11604.ReadOnly = True

            ' The I-suffixed totals are locked the same way as the per-column read-only boxes
            ' above.
            Me.H013I.ReadOnly = True
            Me.H014I.ReadOnly = True
            Me.H015I.ReadOnly = True
            Me.H016I.ReadOnly = True
            Me.H017I.ReadOnly = True
            Me.H018I.ReadOnly = True
            Me.H019I.ReadOnly = True
            Me.H020I.ReadOnly = True

            Me.H011I.ReadOnly = True
            Me.H012I.ReadOnly = True
            Me.H024I.ReadOnly = True
            Me.H025I.ReadOnly = True
            Me.H022I.ReadOnly = True
            Me.H023I.ReadOnly = True
            Me.H026I.ReadOnly = True

            Me.H037I.ReadOnly = True
            Me.H038I.ReadOnly = True
            Me.H039I.ReadOnly = True
            Me.H040I.ReadOnly = True

            Me.H093I.ReadOnly = True
            Me.H094I.ReadOnly = True
            Me.H095I.ReadOnly = True
            Me.H096I.ReadOnly = True

            Me.H053I.ReadOnly = True
            Me.H054I.ReadOnly = True
            Me.H055I.ReadOnly = True
            Me.H056I.ReadOnly = True
            Me.H057I.ReadOnly = True
            Me.H058I.ReadOnly = True
            Me.H059I.ReadOnly = True
            Me.H060I.ReadOnly = True

            Me.H063I.ReadOnly = True
            Me.H064I.ReadOnly = True
            Me.H065I.ReadOnly = True
            Me.H066I.ReadOnly = True

            Me.H077I.ReadOnly = True
            Me.H078I.ReadOnly = True
            Me.H079I.ReadOnly = True
            Me.H080I.ReadOnly = True

            Me.H113I.ReadOnly = True
            Me.H114I.ReadOnly = True
            Me.H115I.ReadOnly = True
            Me.H116I.ReadOnly = True

            'フォーカスを受けた時に全選択状態にする

            H01301.Attributes.Add("onfocus", "this.select();")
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
            H013I.Attributes.Add("onfocus", "this.select();")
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

            ' The heading and code fields are filled before Data_Set, so they show even when no
            ' data row is found.
            Me.NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            ' GetWareki receives the date as an eight-digit yyyyMMdd string, and its result is put
            ' in front of the fixed title text.
            Me.NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表(子ども・子育て支援金分・不均一賦課)"
            ' The codes are padded with format strings 00 and 000, the same widths used in the
            ' check key, so a prefecture code of 7 is shown as 07.
            Me.TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            Me.HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The filter is built by joining the padded code text, giving for example TCD = 07;
            ' the name found is put in TNM, with an empty string as the last argument.
            Me.TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + Me.TCD.Text, "")
            Me.HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + Me.HCD.Text, "")

            ' Loads the saved row into the screen; its Boolean result is ignored here, and any
            ' error it hits is shown to the user by the method itself.
            Data_Set()

            ' Only top-level page controls and their direct children are searched, so a TextBox
            ' nested deeper is never a focus candidate.
            For Each child In Page.Controls
                For Each c In child.Controls
                    ' The type is compared as a full name string and c is late-bound, so ReadOnly
                    ' is read only once the control is known to be a TextBox.
                    If c.GetType().ToString() = "System.Web.UI.WebControls.TextBox" Then
                        If c.Visible = True And c.ReadOnly = False Then
                            c.Focus()
                            ' Exit For leaves only the inner loop; the outer loop then goes on to
                            ' the next top-level control and checks its children as well.
                            Exit For
                        End If
                    End If
                Next
            Next

        End If

    End Sub

    ''' <summary>
    ''' Self-contained load: opens its own ODBC connection, reads at most the first row of the query
    ''' from Sql_Select_Set, and hands it to Gamen_Set to fill the screen.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim dr As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim db As New OdbcDbIf

        ' Stays False unless every step succeeds; a query with no rows still returns True and
        ' leaves the screen fields as they were.
        Data_Set = False

        sql = Sql_Select_Set()

        Try

            '接続
            db.Connect("kokuho", "kokuho", "kokuho", -1)

            'SELECTの実行
            dr = db.ExecuteSql2(sql, -1)

            ' Only the first row is used even if the query returns more, so the query is expected
            ' to select a single record for the current key.
            If dr.HasRows = True Then
                dr.Read()
                'データセット
                Gamen_Set(dr)
            End If

            ' On success the connection is closed before the reader is disposed.
            db.Disconnect()
            dr.Dispose()
            ' True here means the query ran, not that a row was found.
            Data_Set = True

        Catch ex As Exception

            ' The reader may still be Nothing if the failure came from connecting or executing,
            ' hence the check before disposing it.
            If dr IsNot Nothing Then dr.Dispose()
            db.Disconnect()
            ' The error is shown through JMsgBox instead of being rethrown, so Page_Load carries
            ' on and runs its focus search after a failed load.
            JMsgBox("Data_Set", ex.Message)

        End Try

    End Function
    ''' <summary>
    ''' Same load as the overload above, but it runs on a connection the caller has already opened
    ''' and leaves that connection open.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean

        Dim dr As OdbcDataReader = Nothing
        Dim sql As String = ""
        ' The method name comes from reflection so the log line names this method without a
        ' hard-coded string.
        Dim methodName As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        sql = Sql_Select_Set()

        Try
            'SELECTの実行
            dr = db.ExecuteSql2(sql, -1)

            ' As in the other overload, only the first row is read, and an empty result leaves the
            ' screen untouched while still returning True.
            If dr.HasRows = True Then
                dr.Read()
                'データセット
                Gamen_Set(dr)
            End If

            dr.Dispose()
            ' The result is never set to False; a failure leaves the method through the rethrow
            ' below.
            Data_Set = True

        Catch ex As Exception
            ' The log line records the client address, browser name and version, user id, page
            ' name, method name and the exception's source and message, formatted by
            ' cm.ErrorLogMessageFormat.
            Dim ipAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim userAgent As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipAddress, userAgent, guserid, "基024F1続画", methodName, ex.Source, ex.Message))
            ' Rethrowing lets the caller that owns the connection decide how to end the operation
            ' and report it.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Writes the screen through three UPDATE statements on the caller's connection, in order; each
    ''' must change at least one row, and afterwards the session stamp array gets a new shared
    ''' stamp.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim sql As String = ""
        Dim methodName As String = System.Reflection.MethodBase.GetCurrentMethod.Name

        Data_Update = False

        ' One DateTime value is captured so the date, time and millisecond parts all come from the
        ' same moment.
        Dim dtno As Date = Date.Now
        ' The pattern yyyy/MM/dd HH:mm:ss gives 19 characters, and the unpadded millisecond count
        ' is appended, so the string is at least 20 characters long.
        gupdchk(0) = dtno.ToString("yyyy/MM/dd HH:mm:ss") + CStr(dtno.Millisecond)
        ' Cutting to 20 characters keeps only the first millisecond digit: 345 ms adds 3, while 7
        ' ms adds 7; the cut cannot fail because the string is never shorter than 20.
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            'UPDATEのSQL文作成 
            sql = Sql_Update_Set_01()

            'SQL文の発行(UPDATE)
            If db.ExecuteSql5(sql, -1) = 0 Then
                ' Zero rows changed is reported as another user having already processed the data;
                ' the message tells the user to return to the menu.
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            'UPDATEのSQL文作成 
            sql = Sql_Update_Set_02()

            'SQL文の発行(UPDATE)
            If db.ExecuteSql5(sql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            'UPDATEのSQL文作成 
            sql = Sql_Update_Set_03()

            'SQL文の発行(UPDATE)
            If db.ExecuteSql5(sql, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' Slots 1 to 3 are copied from slot 0 only after all three statements succeed, so a
            ' failure leaves them with their old values, though slot 0 already holds the new
            ' stamp.
            gupdchk(1) = gupdchk(0)
            gupdchk(2) = gupdchk(0)
            gupdchk(3) = gupdchk(0)
            ' Saving the array lets Page_Load restore these stamps on the next request of this
            ' session.
            Session("UpdChk") = gupdchk

            ' True is returned only after all three statements have each changed at least one row.
            Data_Update = True

        Catch ex As Exception
            Dim ipAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim userAgent As String = Request.Browser.Browser & Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ipAddress, userAgent, guserid, "基024F1続画", methodName, ex.Source, ex.Message))
            ' The error is logged and rethrown, so the caller holding the connection sees every
            ' failure, including the zero-row concurrency exceptions above.
            Throw ex
        End Try

    End Function

End Class
