' Deletes change-application (変更申請) form data for one year (gﾈﾝﾄﾞ), either for the logged-in
' insurer or for every insurer whose SEL is 1 in 保険者マスタ, and then recomputes the flags in 変更有無表
' and the progress columns in 状況F. Page_Load copies the session Param into page fields and builds
' or reloads DeleteTableInfoTbl, the list that ties each form checkbox to the tables it clears. On
' the first request, Prs_ボタンCtrl enables the checkboxes that fit the user's insurer code range.
' 削除実行_Click deletes the checked forms in one transaction and commits. It then calls
' UpdateHenkouUmu with timing 1, UpdateJyoukyouF, and UpdateHenkouUmu with timing 2, in that
' order, because UpdateJyoukyouF compares the TOTAL and 削除後total values left by the first pass,
' and the second pass resets them. Checkbox ticks and the condition table survive the trip to
' 複数選択.aspx through Session, and 終了_Click removes those keys.
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI.WebControls

Public Class 変申削除
    Inherits System.Web.UI.Page

#Region "定数定義"

    ' 対象保険者 開始/終了
    Private Const StHcd全 As Integer = 1
    Private Const EdHcd全 As Integer = 887
    ''' <summary>
    ''' Codes from StHcd市 to EdHcd市 and from StHcd組 to EdHcd全 are the two ranges Prs_ボタンCtrl uses to
    ''' decide which form checkboxes a non-gken user may tick; the ranges do not overlap.
    ''' </summary>
    Private Const StHcd市 As Integer = 1
    Private Const EdHcd市 As Integer = 299
    Private Const StHcd組 As Integer = 300
    Private Const EdHcd組 As Integer = 887

    Private Const cSystemTypeValue_todoufuken As String = "1"
#End Region

#Region "変数定義"

    '******************************
    '共通領域
    '******************************
    Dim guserid As String                           ' ユーザID
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                  ' 当初　統一コード
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                   ' 当初　保険者コード
    Dim gﾈﾝｹﾞﾂ As Date                            ' 実績　（年月）
    ''' <summary>
    ''' Report year as a Date. Every delete, flag recount and status update filters NENDO by this
    ''' one value, and the _Kbn of the CHK_Y40/CHK_Y41 entries depends on it.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date                            ' 報告書用（年度）
    Dim gdiv As Integer

    Dim gklpara As String = ""                      ' KLパラメータ集約
    Dim gken As String = ""                         ' 県利用
    Dim ggap As String = ""                         ' 内部利用

    Dim gopt1 As String = ""                        ' オプション
    Dim gopt3 As String = ""                        ' オプション

    Dim gLock As Integer = 0                        ' ロックステータス
    Dim gmenu As String, gikbn1 As Integer, gikbn2 As Integer, gikbn3 As Integer
    Dim gskbn1 As String, gskbn2 As String, gskbn3 As String
    Dim gchkkey As String
    Dim gupdchk(8) As String
    ''' <summary>
    ''' Page-wide helper for master lookups (Refer, Refer2), wareki text, operation logging and text
    ''' logging.
    ''' </summary>
    Dim cm As New ClsCommon

    ''' <summary>
    ''' Snapshot of Session("Param"); Page_Load copies it into the g fields, and 複数保険者_Click writes
    ''' it back with gmenu set to this page's file name.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = Nothing

    ''' <summary>
    ''' Saved to Session before the redirect to 複数選択.aspx and restored on the first load of this
    ''' page; this page only saves and restores the table as a whole.
    ''' </summary>
    Private ConditionValueList As New Hashtable

    ''' <summary>
    ''' One deletable form. _Id is the ID of its CheckBox on the page, _YoshikiName is the form name
    ''' written to the operation log, _TableNames lists the tables cleared when the box is ticked,
    ''' and _Kbn picks the insurer range that may tick it: 1 for the 市 range, 2 for the 組 range, 3
    ''' for both, as Prs_ボタンCtrl applies it.
    ''' </summary>
    Private Structure ControlTargetTableInfo
        Dim _Id As String
        Dim _YoshikiName As String
        Dim _Kbn As Integer
        Dim _TableNames As List(Of String)
        Public Sub New(ByVal Id As String, _
                       ByVal YoshikiName As String, _
                       ByVal Kbn As Integer, _
                       ByVal TableNames As List(Of String))

            _Id = Id
            _YoshikiName = YoshikiName
            _Kbn = Kbn
            _TableNames = TableNames

        End Sub
    End Structure

    ''' <summary>
    ''' Ties one FLGnn column of 変更有無表 to the table whose rows decide it; an empty _TargetTable
    ''' makes UpdateHenkouUmu always write 0 for that flag.
    ''' </summary>
    Private Structure DefSettingFlag
        Dim _TargetTable As String
        Dim _FlgNo As Integer
        Public Sub New(ByVal TargetTable As String, _
                       ByVal FlagNo As Integer)

            _TargetTable = TargetTable
            _FlgNo = FlagNo

        End Sub
    End Structure

    ''' <summary>
    ''' Filled once per session and then reused, so the lineup chosen on the first load stays fixed
    ''' until 終了_Click removes it from Session.
    ''' </summary>
    Private DeleteTableInfoTbl As New List(Of ControlTargetTableInfo)

#End Region

#Region "画面ロード"
    ''' <summary>
    ''' Runs on every request. It restores the login context and the form lineup, and only on the
    ''' first GET does it set up labels, the 複保 option and the control states; postbacks keep those
    ''' through view state.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        '######ログイン情報確認######
        If Session("Param") Is Nothing Then
            ' Without Param there is no login context; Response.Redirect with its default
            ' arguments ends the request, so the pm reads below are not reached.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gken = pm.gken
        ggap = pm.ggap
        gopt3 = pm.gopt3
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' データ削除対象ラインナップ
        If Session("DeleteTableInfoTbl") Is Nothing Then
            DeleteTableInfoTbl.Clear()

            ' Entries are listed in display order. HENY071 appears under both CHK_Y04 (_Kbn 1) and
            ' CHK_Y05 (_Kbn 2), so each insurer range gets one box that clears it.
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y01", "様式第２", 2, New List(Of String) From {"HENY02"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y02", "様式第４", 2, New List(Of String) From {"HENY051"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y03", "様式第５", 2, New List(Of String) From {"HENY06"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y04", "様式第６", 1, New List(Of String) From {"HENY071"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y05", "様式第６－１", 2, New List(Of String) From {"HENY071"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y06", "様式第６－２", 2, New List(Of String) From {"HENY072"}))
            ' An attachment form (附表) clears both of its tables under one checkbox; the loop in
            ' 削除実行_Click walks every name in _TableNames.
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y07", "様式第８－１附表", 3, New List(Of String) From {"HENY09F11", "HENY09F12"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y08", "様式第８－１", 3, New List(Of String) From {"HENY091"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y09", "様式第８－２附表", 3, New List(Of String) From {"HENY09F21", "HENY09F22"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y10", "様式第８－２附表（続紙）", 3, New List(Of String) From {"HENY092F21", "HENY092F22"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y11", "様式第８－２", 3, New List(Of String) From {"HENY0912"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y12", "様式第８－３附表", 3, New List(Of String) From {"HENY09F31", "HENY09F32"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y13", "様式第８－３", 3, New List(Of String) From {"HENY0913"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y14", "様式第８－４附表", 3, New List(Of String) From {"HENY09F41", "HENY09F42"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y15", "様式第８－４", 3, New List(Of String) From {"HENY0914"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y16", "様式第９－１附表", 2, New List(Of String) From {"HENY101F11", "HENY101F12"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y17", "様式第９－１", 2, New List(Of String) From {"HENY1011"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y18", "様式第９－２附表", 2, New List(Of String) From {"HENY101F21", "HENY101F22"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y19", "様式第９－２附表（続紙）", 2, New List(Of String) From {"HENY102F21", "HENY102F22"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y20", "様式第９－２", 2, New List(Of String) From {"HENY10112"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y21", "様式第９－３附表", 2, New List(Of String) From {"HENY101F31", "HENY101F32"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y22", "様式第９－３", 2, New List(Of String) From {"HENY10113"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y23", "様式第９－４附表", 2, New List(Of String) From {"HENY101F41", "HENY101F42"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y24", "様式第９－４", 2, New List(Of String) From {"HENY10114"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y25", "様式第７－Ａ／７－Ｂ", 1, New List(Of String) From {"HENY08001", "HENY08002", "HENY08003"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y26", "様式第７－Ａ（続紙）", 1, New List(Of String) From {"HENY08001A", "HENY08003A"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y27", "様式第７－１", 2, New List(Of String) From {"HENY08011", "HENY08012"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y28", "様式第７－１（続紙）", 2, New List(Of String) From {"HENY08011A"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y29", "様式第７－２", 2, New List(Of String) From {"HENY08021", "HENY08022"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y30", "様式第７－２（続紙）", 2, New List(Of String) From {"HENY08021A"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y31", "様式第７－３／７－４", 2, New List(Of String) From {"HENY08031", "HENY08032"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y32", "様式第７－３（続紙）", 2, New List(Of String) From {"HENY08031A"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y33", "様式第１０", 1, New List(Of String) From {"HENY11"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y34", "様式第１０－１", 2, New List(Of String) From {"HENY111"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y35", "様式第１０－２", 2, New List(Of String) From {"HENY112"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y36", "様式第１１", 1, New List(Of String) From {"HENY12"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y37", "様式第１２", 2, New List(Of String) From {"HENY13"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y38", "様式第１", 3, New List(Of String) From {"HENY01"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y39", "様式第１－２", 2, New List(Of String) From {"HENY012"}))

            ' VB converts the string literal to a Date for this comparison. From this year on, the
            ' two 交付要綱 3-4 forms get _Kbn 2 (組 range only); for earlier years they get _Kbn 3
            ' (both ranges).
            If gﾈﾝﾄﾞ >= "2018/01/01" Then
                DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y40", "交付要綱様式第３－４", 2, New List(Of String) From {"HENK03"}))
                DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y41", "交付要綱様式第３－４別紙", 2, New List(Of String) From {"HENK03B"}))
            Else
                DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y40", "交付要綱様式第３－４", 3, New List(Of String) From {"HENK03"}))
                DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y41", "交付要綱様式第３－４別紙", 3, New List(Of String) From {"HENK03B"}))
            End If

            ' The padded display name goes unchanged into the log message that 削除実行_Click writes.
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y42", "交付要綱様式第３－５    ", 2, New List(Of String) From {"HENK032"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y43", "交付要綱様式第３－５別紙", 2, New List(Of String) From {"HENK032B"}))

            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y44", "様式第８－１附表（続紙）", 1, New List(Of String) From {"HENY092F11", "HENY092F12"}))

            ' Later postbacks reuse this list as stored, even if gﾈﾝﾄﾞ in Param changes, until the
            ' key is removed.
            Session("DeleteTableInfoTbl") = DeleteTableInfoTbl

        Else
            DeleteTableInfoTbl = CType(Session("DeleteTableInfoTbl"), List(Of ControlTargetTableInfo))
        End If

        ' Kept in a hidden field because both action handlers pass USERID.Value to Log_Put.
        USERID.Value = guserid

        '######初期処理######
        If IsPostBack = False Then

            bodyid.Style.Item("background-color") = "#F0F8F1"

            ' 環境取得
            SYSTEM1.Value = cm.Refer("運用環境", "SYSTEM", "", "")

            '初期値格納
            MENU.Value = gmenu
            TCD_INI.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Two-digit display; for example 5 is shown as 05.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            HCD_INI.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            ' HNM_INI keeps the real insurer name for log entries even when HNM later shows
            ' 複数保険者処理.
            HNM_INI.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND " & "HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            ' Three-digit display; for example 12 is shown as 012.
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = HNM_INI.Value
            ' TUKIS and TUKIE both hold the month gﾈﾝｹﾞﾂ and are used only as the period arguments
            ' of the log call in 削除実行_Click.
            TUKIS.Value = gﾈﾝｹﾞﾂ
            TUKIE.Value = gﾈﾝｹﾞﾂ
            ' NENDOS and NENDOE are used as the period arguments of the log call in 状況有無_Click.
            NENDOS.Value = gﾈﾝﾄﾞ
            NENDOE.Value = gﾈﾝﾄﾞ

            ' Restores the condition table that 複数保険者_Click saved before it left for 複数選択.aspx.
            If Session("ConditionValueList") IsNot Nothing Then
                ConditionValueList = CType(Session("ConditionValueList"), Hashtable)
            End If

            '年度表示（明示的に全角空白を挿入）
            If gﾈﾝﾄﾞ = "2019/01/01" Then
                年度.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
            Else
                年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            End If

            '複数保険者処理の権限確認
            複保.Visible = False
            複数保険者.Visible = False

            ' Only gken = 1 users see 複保 and 複数保険者. AutoPostBack makes 複保_CheckedChanged switch
            ' the insurer display at once, and saved ticks are restored only on this path.
            If gken.Equals("1") Then
                複保.Visible = True
                複保.AutoPostBack = True
                複数保険者.Visible = True

                ' チェックボックス状態抽出
                LoadCheckBoxStatus()
            End If

            ' ボタン用
            Me.削除実行.OnClientClick = "return confirm('変更申請データの削除を行います。よろしいですか？')"
            ' Returning the confirm result cancels the postback when the user declines, so the
            ' server handlers run only after the user confirms.
            Me.状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"

            ' LoadCheckBoxStatus may have restored 複保 as checked, so the insurer display switches
            ' to the multi-insurer text here as well as in 複保_CheckedChanged.
            If 複保.Checked = True Then
                Me.HCD.Text = ""
                Me.HNM.Text = "複数保険者処理"
            End If

            ' ボタン関連の制御を行う.
            Call Prs_ボタンCtrl()

        End If

    End Sub
#End Region

#Region "イベント処理"


#Region "[削除実行]ボタン押下時の処理"

    ''' <summary>
    ''' Checks that an insurer context exists, deletes the tables of every ticked form in one
    ''' transaction, and then rebuilds 変更有無表 and 状況F. The outcome is reported through MSG_STR and
    ''' MSG_KBN.
    ''' </summary>
    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click

        ' HCD_INI is filled from Param on the first load; an empty value means no insurer context
        ' and stops the handler before any database work.
        If Me.HCD_INI.Value = "" Then

            Me.MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            Me.MSG_KBN.Value = "1"

            Exit Sub

        End If

        Dim db As New OdbcDbIf
        Dim gan As New GanClass
        Dim errflg As Boolean = False
        Dim isConnect As Boolean = False
        ' 0 limits every query to gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ; 1 widens them to all insurers under the same TCD
        ' whose SEL in 保険者マスタ is 1.
        Dim sel As Integer = 0
        Dim jyoukyouFerror As String = String.Empty

        If Me.複保.Checked = True Then
            sel = 1
        End If

        Try

            '#### 対象保険者のデータを削除する ####

            db.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Set right after Connect so that the Finally block disconnects only a connection that
            ' was opened.
            isConnect = True
            db.BeginTransaction()

            ' Distinct compares the structure field by field, and each entry holds its own List
            ' instance, so every entry is visited.
            For Each ct In DeleteTableInfoTbl.Distinct

                ' FindControl resolves the checkbox by _Id at page level; the cast requires every
                ' _Id in the list to name a CheckBox on the page.
                If CType(Me.Page.FindControl(ct._Id), CheckBox).Checked Then

                    For Each tn In ct._TableNames
                        ' Passing gﾈﾝﾄﾞ as both range ends limits the delete to that single year.
                        If DeleteHenkouShinseiData(db, tn, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, sel, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ) = False Then
                            errflg = True
                        End If
                    Next

                    ' A form is written to the operation log only while no table delete has
                    ' returned False.
                    If errflg = False Then
                        cm.Log_Put(db, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "変更申請", _
                                   String.Format("変更申請データ削除（{0}）", ct._YoshikiName), "")
                    End If

                End If

            Next

            ' The deletes are committed before the recount, so the queries in UpdateHenkouUmu and
            ' UpdateJyoukyouF see the data as it is after the deletion.
            db.CommitTransaction()

            '#### 状況Ｆと変更有無表の更新 ####

            ' 変更有無表
            If UpdateHenkouUmu(db, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ, 1, sel) = False Then

                jyoukyouFerror = "変更有無表テーブルは更新されませんでした。（状況F更新前）"

            Else

                ' 状況F
                UpdateJyoukyouF(db, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ, sel)

            End If

            ' 状況Fの更新が正常でなかった場合は、ここまで
            If String.IsNullOrEmpty(jyoukyouFerror) = True Then

                ' 変更有無表の再更新
                UpdateHenkouUmu(db, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gﾈﾝﾄﾞ, 2, sel)

            End If

            ' 処理終了通知
            If String.IsNullOrEmpty(jyoukyouFerror) = True Then

                ' The success message appears only when the first UpdateHenkouUmu pass returned
                ' True.
                Me.MSG_STR.Value = "変更申請データ削除が終了しました。"
                Me.MSG_KBN.Value = "1"

            Else

                ' The method name is taken at run time, so the log line names 削除実行_Click together
                ' with the reason text.
                cm.LogWrite(String.Format("{0} {1}", _
                                          System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                          jyoukyouFerror))

                Me.MSG_STR.Value = "変更申請データ削除は行えませんでした。"
                Me.MSG_KBN.Value = "1"

            End If

        Catch ex As Exception

            ' Exceptions from the delete loop or from the update steps end up here, and ex.Message
            ' is appended to the user message.
            Me.MSG_STR.Value = "変更申請データ削除処理 " & ex.Message
            Me.MSG_KBN.Value = "1"

            db.RollbackTransaction()

        Finally

            If isConnect = True Then
                db.Disconnect()
            End If

        End Try

    End Sub

#End Region

#Region "[全選択]ボタン押下時の処理"

    ''' <summary>
    ''' Prs_ボタンCtrl runs first so each checkbox's Enabled state matches the user's range. Only
    ''' enabled boxes are then ticked, so this button never selects a form outside the user's range.
    ''' </summary>
    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click

        '### ボタン関連の制御を行う ###
        Call Prs_ボタンCtrl()

        For Each ct In DeleteTableInfoTbl.Distinct

            Dim cb As CheckBox = CType(Me.Page.FindControl(ct._Id), CheckBox)

            If cb.Enabled = True Then
                cb.Checked = True
            End If

        Next

        ' Setting Checked from code raises no CheckedChanged event, so 削除実行 is refreshed
        ' explicitly here.
        SetDelButtonStatus()

    End Sub

#End Region

#Region "[全解除]ボタン押下時の処理"

    ''' <summary>
    ''' Clears every box, disabled ones included, and then lets SetDelButtonStatus disable 削除実行.
    ''' </summary>
    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click

        For Each ct In DeleteTableInfoTbl.Distinct

            Dim cb As CheckBox = CType(Me.Page.FindControl(ct._Id), CheckBox)

            cb.Checked = False

        Next

        SetDelButtonStatus()

    End Sub

#End Region

#Region "[複数保険者]ボタン押下時の処理"

    ''' <summary>
    ''' Saves the ticks and the condition table to Session and passes control to 複数選択.aspx. Before
    ''' Param is stored back, gmenu is set to this page's file name and the three sub-menu values
    ''' are cleared.
    ''' </summary>
    Protected Sub 複数保険者_Click(sender As Object, e As EventArgs) Handles 複数保険者.Click

        '### チェックボックス状態保存 ###
        SaveCheckBoxStatus()

        Session("ConditionValueList") = ConditionValueList

        pm.gmenu = "変申削除.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm

        Response.Redirect("複数選択.aspx")

    End Sub

#End Region

#Region "[状況有無]ボタン押下時の処理"

    ''' <summary>
    ''' Removes the year's 状況F rows with DIV 'H' and the matching 変更有無表 rows outright, rather than
    ''' recalculating them. The two DELETE statements run one after the other on the same
    ''' connection.
    ''' </summary>
    Protected Sub 状況有無_Click(sender As Object, e As EventArgs) Handles 状況有無.Click

        ' This local instance hides the page field cm for the rest of the handler.
        Dim cm As New ClsCommon
        Dim db As New OdbcDbIf
        Dim sqlstr As String = ""

        If Me.HCD_INI.Value = "" Then

            Me.MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            Me.MSG_KBN.Value = "1"

            Exit Sub

        End If

        ' IIf returns Object, and the value is converted to Integer here; 1 selects the SEL-based
        ' filter below.
        Dim sel As Integer = IIf(複保.Checked = True, 1, 0)

        Try
            'TRY①
            db.Connect("kokuho", "kokuho", "kokuho", -1)

            '##### [状況F]レコード削除 #####
            sqlstr = ""
            sqlstr += " DELETE FROM 状況F as tb1"
            sqlstr += "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            If sel = 0 Then
                sqlstr += "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                ' The correlated subquery keeps a row only when its own TCD/HCD pair has SEL = 1
                ' in 保険者マスタ.
                sqlstr += "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            sqlstr += "    AND tb1.div = 'H'"
            ' BETWEEN with the same value at both ends matches only that NENDO; the Date is
            ' concatenated in its default text form.
            sqlstr += "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            sqlstr += "                      AND '" & gﾈﾝﾄﾞ & "'"
            db.ExecuteSql5(sqlstr, -1)

            '##### [変更有無表]レコード削除 #####
            sqlstr = ""
            ' 変更有無表 has no DIV column filter, so every row for the insurer(s) and year is removed.
            sqlstr += " DELETE FROM 変更有無表 as tb1"
            sqlstr += "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            If sel = 0 Then
                sqlstr += "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                sqlstr += "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            sqlstr += "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            sqlstr += "                      AND '" & gﾈﾝﾄﾞ & "'"
            db.ExecuteSql5(sqlstr, -1)

            '削除データ登録（ログ）
            cm.Log_Put(db, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "変更申請", "削除処理（一括）進行状況", "")

            Me.MSG_STR.Value = "進行状況をクリアしました。"
            Me.MSG_KBN.Value = "1"

        Catch ex As Exception
            '失敗時メッセージ表示
            Me.MSG_STR.Value = "進行状況のクリア " & ex.Message
            ' Exit Sub still runs the Finally block, so the connection is released on failure too.
            Me.MSG_KBN.Value = "1"

            Exit Sub
        Finally
            'FINALY
            db.Dispose()
            'CLOSE
            db.Disconnect()
        End Try

    End Sub

#End Region

#Region "[終了]ボタン押下時の処理"

    ''' <summary>
    ''' Removes the three session keys this page owns, so the next visit rebuilds DeleteTableInfoTbl
    ''' for the then current year and starts with no saved ticks.
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click

        Session.Remove("CheckBoxStatus")
        Session.Remove("DeleteTableInfoTbl")
        Session.Remove("ConditionValueList")

        Response.Redirect("補助MENU.aspx")

    End Sub

#End Region

#Region "[CheckedChanged]"

    ''' <summary>
    ''' All 44 form checkboxes share this handler. With AutoPostBack set by Prs_ボタンCtrl or
    ''' Prs_ボタンCtrlOn, each tick posts back and re-evaluates 削除実行.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles _
        CHK_Y01.CheckedChanged, CHK_Y02.CheckedChanged, CHK_Y03.CheckedChanged, CHK_Y04.CheckedChanged,
        CHK_Y05.CheckedChanged, CHK_Y06.CheckedChanged, CHK_Y07.CheckedChanged, CHK_Y08.CheckedChanged,
        CHK_Y09.CheckedChanged, CHK_Y10.CheckedChanged, CHK_Y11.CheckedChanged, CHK_Y12.CheckedChanged,
        CHK_Y13.CheckedChanged, CHK_Y14.CheckedChanged, CHK_Y15.CheckedChanged, CHK_Y16.CheckedChanged,
        CHK_Y17.CheckedChanged, CHK_Y18.CheckedChanged, CHK_Y19.CheckedChanged, CHK_Y20.CheckedChanged,
        CHK_Y21.CheckedChanged, CHK_Y22.CheckedChanged, CHK_Y23.CheckedChanged, CHK_Y24.CheckedChanged,
        CHK_Y25.CheckedChanged, CHK_Y26.CheckedChanged, CHK_Y27.CheckedChanged, CHK_Y28.CheckedChanged,
        CHK_Y29.CheckedChanged, CHK_Y30.CheckedChanged, CHK_Y31.CheckedChanged, CHK_Y32.CheckedChanged,
        CHK_Y33.CheckedChanged, CHK_Y34.CheckedChanged, CHK_Y35.CheckedChanged, CHK_Y36.CheckedChanged,
        CHK_Y37.CheckedChanged, CHK_Y38.CheckedChanged, CHK_Y39.CheckedChanged, CHK_Y40.CheckedChanged,
        CHK_Y41.CheckedChanged, CHK_Y42.CheckedChanged, CHK_Y43.CheckedChanged, CHK_Y44.CheckedChanged

        SetDelButtonStatus()

    End Sub


    ''' <summary>
    ''' Switches the header between the multi-insurer text and the Param insurer. The 複数保険者 button
    ''' is enabled (green) only while 複保 is checked.
    ''' </summary>
    Protected Sub 複保_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles 複保.CheckedChanged

        '##### チェックON/OFF判断 #####

        If 複保.Checked = True Then

            Me.複数保険者.Enabled = True
            Me.複数保険者.ForeColor = Drawing.Color.Green

            Me.HCD.Text = ""
            Me.HNM.Text = "複数保険者処理"

        Else

            Me.複数保険者.Enabled = False
            Me.複数保険者.ForeColor = Drawing.Color.Gray

            Me.HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' Reads the insurer name again from 保険者マスタ, using the three-digit HCD text just set.
            Me.HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & Me.HCD.Text, "")

        End If

    End Sub

#End Region

#End Region

#Region "共通処理"

#Region "[ボタンコントロール]"

#Region "ON"
    ' ========================================================================
    ' 関 数 名  : Prs_ボタンCtrlOn
    '
    ' 機能概要  : ボタンをONする.
    '
    ' 戻り値    : True  => OK
    '             False => NG
    '
    ' 機能説明  :
    '
    ' 備 考     :
    ' ========================================================================
    Private Sub Prs_ボタンCtrlOn()

        ' Used for gken users: every listed checkbox becomes enabled, black and auto-posting.
        For Each ct In DeleteTableInfoTbl.Distinct

            Dim cb As CheckBox = CType(Me.Page.FindControl(ct._Id), CheckBox)

            cb.Enabled = True
            cb.ForeColor = Drawing.Color.Black
            cb.AutoPostBack = True

        Next

    End Sub

#End Region

#Region "OFF"

    ' ========================================================================
    ' 関 数 名  : Prs_ボタンCtrlOff
    '
    ' 機能概要  : ボタンをOFFする.
    '
    ' 戻り値    : True  => OK
    '             False => NG
    '
    ' 機能説明  :
    '
    ' 備 考     :
    ' ========================================================================
    Private Sub Prs_ボタンCtrlOff()

        ' Disables and grays every listed checkbox; AutoPostBack is left as it was.
        For Each ct In DeleteTableInfoTbl.Distinct

            Dim cb As CheckBox = CType(Me.Page.FindControl(ct._Id), CheckBox)

            cb.Enabled = False
            cb.ForeColor = Drawing.Color.Gray

        Next

    End Sub

#End Region

#Region "実行"
    ' ========================================================================
    ' 関 数 名  : Prs_ボタンCtrl
    '
    ' 機能概要  : ボタンコントロールを行う.
    '
    ' 戻り値    : True  => OK
    '             False => NG
    '
    ' 機能説明  :
    '
    ' 備 考     :
    ' ========================================================================
    Private Sub Prs_ボタンCtrl()

        ' gken users get every form enabled. All other users have every box disabled first, and
        ' the forms are then re-enabled by _Kbn according to the insurer code. Example: HCD 150
        ' lies between 1 and 299, so forms with _Kbn 1 or 3 open; HCD 450 lies between 300 and
        ' 887, so forms with _Kbn 2 or 3 open. An HCD outside both ranges leaves every box
        ' disabled.
        If gken = "1" Then

            ' 県の場合は、全てON
            Call Prs_ボタンCtrlOn()

        Else

            ' 県以外の場合は、無効
            Call Prs_ボタンCtrlOff()

            ' 保険者の場合の制御
            If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd市 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd市 Then

                ' 市国の場合
                For Each ct In DeleteTableInfoTbl.Where(Function(x) x._Kbn = 1 Or x._Kbn = 3)

                    Dim cb As CheckBox = CType(Me.Page.FindControl(ct._Id), CheckBox)

                    cb.Enabled = True
                    cb.ForeColor = Drawing.Color.Black
                    cb.AutoPostBack = True

                Next

            End If

            ' This range ends at EdHcd全, which has the same value as EdHcd組, and it cannot overlap
            ' the 市 range, so at most one of the two blocks runs.
            If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd組 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd全 Then

                ' 広域の場合
                For Each ct In DeleteTableInfoTbl.Where(Function(x) x._Kbn = 2 Or x._Kbn = 3)

                    Dim cb As CheckBox = CType(Me.Page.FindControl(ct._Id), CheckBox)

                    cb.Enabled = True
                    cb.ForeColor = Drawing.Color.Black
                    cb.AutoPostBack = True

                Next

            End If

        End If

        ' 複数保険者処理の制御
        If gken.Equals("1") Then

            複数保険者.Enabled = IIf(複保.Checked = True, True, False)
            複数保険者.ForeColor = IIf(複保.Checked = True, Drawing.Color.Green, Drawing.Color.Gray)

        End If

        削除実行.Visible = True
        状況有無.Visible = True

        'オプションコントロール
        If gopt3 = "1" Or gopt3 = "2" Then
            ' The lock table is read only when gopt3 is 1 or 2. A result of 1, which SysLock_Get
            ' also returns when its lookup fails, hides both action buttons.
            If SysLock_Get() = 1 Then
                削除実行.Visible = False
                状況有無.Visible = False
            End If
        End If

        ' データ削除ボタンの状態を設定
        Call SetDelButtonStatus()

    End Sub

#End Region

#End Region


    ' --------------------------------------------------------------------
    ' Function: SetDelButtonStatus
    ' Description: 「データ削除ボタン」の状態を設定
    ' --------------------------------------------------------------------
    Private Sub SetDelButtonStatus()

        ' Stops at the first ticked box. 削除実行 is enabled and red when any listed box is ticked,
        ' and disabled and gray otherwise; a disabled box that is ticked still counts.
        Dim cbChecked As Boolean = False

        For Each ct In DeleteTableInfoTbl

            Dim cb As CheckBox = CType(Me.Page.FindControl(ct._Id), CheckBox)

            If cb.Checked = True Then

                cbChecked = True
                Exit For

            End If

        Next

        If cbChecked Then

            Me.削除実行.Enabled = True
            Me.削除実行.ForeColor = Drawing.Color.Red

        Else

            Me.削除実行.Enabled = False
            Me.削除実行.ForeColor = Drawing.Color.Gray

        End If

    End Sub

    ' --------------------------------------------------------------------
    ' Function: DeleteHenkouShinseiData
    ' Description: 変更申請データ「指定テーブル」削除
    ' --------------------------------------------------------------------
    Private Function DeleteHenkouShinseiData(db As OdbcDbIf, _
                                             gTBL As String, _
                                             gTCD As Integer, _
                                             gHCD As Integer, _
                                             gSEL As Integer, _
                                             gNendoS As Date, _
                                             gNendoE As Date) As Boolean

        ' First collects the target insurers from 保険者マスタ, ordered by HCD: one insurer when gSEL is
        ' 0, or every SEL = 1 insurer under gTCD. It then issues one DELETE on gTBL per insurer.
        ' It returns True once the loop ends, even when no insurer row matched, and it logs and
        ' rethrows any error.
        DeleteHenkouShinseiData = False

        Dim rd As OdbcDataReader = Nothing
        Dim sbSelSQL As New Text.StringBuilder
        Dim sbDelSQL As New Text.StringBuilder

        sbSelSQL.Append("Select TCD, HCD From 保険者マスタ")
        sbSelSQL.Append(String.Format(" Where TCD = {0}", gTCD))

        If gSEL = 0 Then
            sbSelSQL.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            sbSelSQL.Append(" And SEL = 1")
        End If

        sbSelSQL.Append(" Order By HCD")
        sbSelSQL.Append(";")

        Try

            rd = db.ExecuteSql2(sbSelSQL.ToString, -1)

            While rd.Read

                sbDelSQL.Clear()
                sbDelSQL.Append(String.Format("Delete From {0}", gTBL))
                ' gNendoS and gNendoE come from the same value in this page, so BETWEEN picks out
                ' one NENDO for the insurer.
                sbDelSQL.Append(String.Format(" Where TCD = '{0}' And HCD = {1} And NENDO Between '{2}' And '{3}'", _
                                              rd("TCD"), rd("HCD"), gNendoS, gNendoE))
                sbDelSQL.Append(";")

                ' The DELETE runs through the reader-returning call, and that reader is disposed
                ' at once because no rows are read from it.
                Dim rdr As OdbcDataReader = db.ExecuteSql2(sbDelSQL.ToString, -1)
                rdr.Dispose()

            End While

            DeleteHenkouShinseiData = True

        Catch ex As Exception

            LogWrite("変申削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)

            ' Rethrown after logging, so the Catch in 削除実行_Click shows the message.
            Throw ex

        Finally

            If rd IsNot Nothing Then rd.Dispose()

        End Try

    End Function

    ' --------------------------------------------------------------------
    ' Function: UpdateHenkouUmu
    ' Description: 変更有無表の再更新
    ' --------------------------------------------------------------------
    Private Function UpdateHenkouUmu(db As OdbcDbIf, _
                                     gTCD As Integer, _
                                     gHCD As Integer, _
                                     gNendo As Date, _
                                     RunTiming As Integer, _
                                     Optional ByVal g選択 As Integer = 0) As Boolean

        ' For every 変更有無表 row of the year and insurer(s), rewrites each FLGnn column from whether
        ' its mapped table still has rows for that NENDO/TCD/HCD, and counts the 1s in cnt_y1.
        ' RunTiming 1 keeps the stored TOTAL and writes the count to 削除後total; RunTiming 2 writes
        ' the count to TOTAL and sets 削除後total to 0. Errors are logged and rethrown.
        Dim sb As New Text.StringBuilder
        Dim rd As OdbcDataReader = Nothing
        Dim retInfo As String = String.Empty

        '#### 対象保険者 開始/終了 ####
        Const StHcd全 As Integer = 1
        Const EdHcd全 As Integer = 887
        Const StHcd市 As Integer = 1
        Const EdHcd市 As Integer = 299
        ' These local constants repeat the class values; only StHcd組 is read below.
        Const StHcd組 As Integer = 300
        Const EdHcd組 As Integer = 887

        '#### FLG項目初期化 ####
        Dim lstFlg As New List(Of DefSettingFlag)
        ' Flag numbers are written in list order. Some tables the page deletes, such as HENY09F11,
        ' have no flag of their own; the entries with an empty name keep their columns at 0.
        lstFlg.Add(New DefSettingFlag("HENY02", 1))
        lstFlg.Add(New DefSettingFlag("HENY051", 2))
        lstFlg.Add(New DefSettingFlag("HENY06", 3))
        ' HENY071 feeds two flags. The loop writes FLG04 only for HCD below StHcd組 and FLG55 only
        ' for HCD at or above it.
        lstFlg.Add(New DefSettingFlag("HENY071", 4))
        lstFlg.Add(New DefSettingFlag(String.Empty, 5))

        lstFlg.Add(New DefSettingFlag("HENY09F12", 6))
        lstFlg.Add(New DefSettingFlag("HENY09F22", 7))
        lstFlg.Add(New DefSettingFlag("HENY09F32", 8))
        lstFlg.Add(New DefSettingFlag("HENY09F42", 9))
        lstFlg.Add(New DefSettingFlag("HENY091", 10))
        lstFlg.Add(New DefSettingFlag(String.Empty, 11))
        lstFlg.Add(New DefSettingFlag(String.Empty, 12))

        lstFlg.Add(New DefSettingFlag("HENY101F12", 13))
        lstFlg.Add(New DefSettingFlag("HENY101F22", 14))
        lstFlg.Add(New DefSettingFlag("HENY101F32", 15))
        lstFlg.Add(New DefSettingFlag("HENY101F42", 16))
        lstFlg.Add(New DefSettingFlag("HENY1011", 17))
        lstFlg.Add(New DefSettingFlag(String.Empty, 18))
        lstFlg.Add(New DefSettingFlag(String.Empty, 19))

        lstFlg.Add(New DefSettingFlag("HENY08001", 20))
        lstFlg.Add(New DefSettingFlag("HENY08011", 21))
        lstFlg.Add(New DefSettingFlag("HENY08021", 22))
        lstFlg.Add(New DefSettingFlag("HENY08031", 23))

        lstFlg.Add(New DefSettingFlag("HENY11", 24))
        lstFlg.Add(New DefSettingFlag("HENY111", 25))
        lstFlg.Add(New DefSettingFlag("HENY112", 26))
        lstFlg.Add(New DefSettingFlag("HENY12", 27))
        lstFlg.Add(New DefSettingFlag("HENY13", 28))
        lstFlg.Add(New DefSettingFlag(String.Empty, 29))  ' 項目なし
        lstFlg.Add(New DefSettingFlag("HENY01", 30))
        ' FLG30 (HENY01), FLG34 (HENK03B) and FLG35 (HENK032B) are the columns UpdateJyoukyouF
        ' later reads to decide whether to keep 更新f and ﾁｪｯｸf.
        lstFlg.Add(New DefSettingFlag("HENK03", 31))
        lstFlg.Add(New DefSettingFlag("HENY012", 32))
        lstFlg.Add(New DefSettingFlag("HENK032", 33))
        lstFlg.Add(New DefSettingFlag("HENK03B", 34))
        lstFlg.Add(New DefSettingFlag("HENK032B", 35))

        lstFlg.Add(New DefSettingFlag(String.Empty, 36))  ' 項目なし

        lstFlg.Add(New DefSettingFlag("HENY0912", 37))

        lstFlg.Add(New DefSettingFlag(String.Empty, 38))  ' 項目なし
        lstFlg.Add(New DefSettingFlag(String.Empty, 39))  ' 項目なし

        lstFlg.Add(New DefSettingFlag("HENY0913", 40))

        lstFlg.Add(New DefSettingFlag(String.Empty, 41))  ' 項目なし
        lstFlg.Add(New DefSettingFlag(String.Empty, 42))  ' 項目なし

        lstFlg.Add(New DefSettingFlag("HENY0914", 43))
        lstFlg.Add(New DefSettingFlag(String.Empty, 44))  ' 項目なし
        lstFlg.Add(New DefSettingFlag(String.Empty, 45))  ' 項目なし

        lstFlg.Add(New DefSettingFlag("HENY10112", 46))
        lstFlg.Add(New DefSettingFlag(String.Empty, 47))  ' 項目なし
        lstFlg.Add(New DefSettingFlag(String.Empty, 48))  ' 項目なし

        lstFlg.Add(New DefSettingFlag("HENY10113", 49))
        lstFlg.Add(New DefSettingFlag(String.Empty, 50))  ' 項目なし
        lstFlg.Add(New DefSettingFlag(String.Empty, 51))  ' 項目なし

        lstFlg.Add(New DefSettingFlag("HENY10114", 52))
        lstFlg.Add(New DefSettingFlag(String.Empty, 53))  ' 項目なし
        lstFlg.Add(New DefSettingFlag(String.Empty, 54))  ' 項目なし

        lstFlg.Add(New DefSettingFlag("HENY071", 55))
        lstFlg.Add(New DefSettingFlag("HENY072", 56))

        lstFlg.Add(New DefSettingFlag("HENY092F22", 57))
        lstFlg.Add(New DefSettingFlag("HENY102F22", 58))

        lstFlg.Add(New DefSettingFlag("HENY08003A", 59))
        lstFlg.Add(New DefSettingFlag("HENY08011A", 60))
        lstFlg.Add(New DefSettingFlag("HENY08021A", 61))
        lstFlg.Add(New DefSettingFlag("HENY08031A", 62))
        lstFlg.Add(New DefSettingFlag("HENY092F12", 63))

        UpdateHenkouUmu = False

        Try

            sb.Append("Select * From 変更有無表 as t1")
            ' The NENDO Date is formatted into the text by String.Format.
            sb.Append(String.Format(" Where t1.NENDO = '{0}' And t1.TCD = {1}", gNendo, gTCD))
            ' With g選択 = 0 this keeps only the chosen insurer gHCD under gTCD for the year.
            ' With 1 it keeps only insurers whose SEL in 保険者マスタ is 1.
            sb.Append(String.Format(" AND (({0} = 0 AND t1.HCD = {1}) OR ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND {0} = 1))", g選択, gHCD))
            sb.Append(";")

            rd = db.ExecuteSql2(sb.ToString, -1)

            If rd.HasRows Then

                While rd.Read

                    ' Reset for each row, so every insurer gets its own count of forms that still
                    ' have data.
                    Dim cnt_y1 As Integer = 0             ' 報告数カウントアップ用

                    sb.Clear()
                    sb.Append("UPDATE 変更有無表 SET")
                    ' SET repeats the key columns with their current values; the WHERE at the end
                    ' selects the same row.
                    sb.Append(String.Format(" NENDO='{0}', TCD={1}, HCD={2}", rd("NENDO"), rd("TCD"), rd("HCD")))

                    For Each flg In lstFlg

                        ' Example: for HCD 120, FLG04 is written from HENY071 and FLG55 is left
                        ' out of the statement; for HCD 350 it is the other way round.
                        If Not ((flg._FlgNo = 4 And rd("HCD") >= StHcd組) Or (flg._FlgNo = 55 And rd("HCD") < StHcd組)) Then

                            ' Two-digit column names: flag 4 becomes FLG04, and 30 stays FLG30.
                            sb.Append(String.Format(", FLG{0} = ", flg._FlgNo.ToString.PadLeft(2, "0")))

                            ' AndAlso skips the Exist query for empty names. Exist with pKbn 1
                            ' returns True when the table has at least one row for this NENDO, TCD
                            ' and HCD.
                            If Not String.IsNullOrEmpty(flg._TargetTable) AndAlso Exist(db, 1, flg._TargetTable, "HCD", String.Format("NENDO = '{0}' And TCD = {1} And HCD = {2}", rd("NENDO"), rd("TCD"), rd("HCD"))) = True Then

                                '#### 存在する場合 ####
                                sb.Append("1")

                                ' Only flags written as 1 add to the count.
                                cnt_y1 += 1

                            Else

                                '#### 存在しない場合 ####
                                sb.Append("0")

                            End If

                        End If

                    Next


                    ' FLG64 to FLG75 have no mapping and are reset to 0 on every run.
                    For i As Integer = 64 To 75
                        sb.Append(String.Format(", FLG{0} = 0", i.ToString.PadLeft(2, "0")))
                    Next


                    If RunTiming = 1 Then

                        ' Example: a row stored with TOTAL 5 whose recount finds 3 tables with
                        ' data gets TOTAL 5 and 削除後total 3; the second pass then writes TOTAL 3
                        ' and 削除後total 0.
                        sb.Append(String.Format(", TOTAL = {0}, 削除後total = {1}", rd("TOTAL"), cnt_y1.ToString))

                    ElseIf RunTiming = 2 Then

                        sb.Append(String.Format(", TOTAL = {0}, 削除後total = 0", cnt_y1.ToString))

                    End If

                    sb.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2}", rd("NENDO"), rd("TCD"), rd("HCD")))
                    sb.Append(";")

                    db.ExecuteSql5(sb.ToString, -1)

                End While

            End If

            If String.IsNullOrEmpty(retInfo) = True Then

                UpdateHenkouUmu = True

            Else

                cm.LogWrite(String.Format("{0} {1}", _
                                          System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                          retInfo))

            End If

        Catch ex As Exception

            ' Logged with the client context, then rethrown to the caller.
            LogWrite("変申削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)

            Throw ex

        Finally

            If rd IsNot Nothing Then rd.Dispose()

        End Try

    End Function

    ' --------------------------------------------------------------------
    ' Function: UpdateJyoukyouF
    ' Description: 状況Ｆテーブルの再更新
    ' --------------------------------------------------------------------
    Private Function UpdateJyoukyouF(db As OdbcDbIf, _
                                     gTCD As Integer, _
                                     gHCD As Integer, _
                                     gNendo As Date, _
                                     Optional ByVal g選択 As Integer = 0) As Boolean

        ' For each 状況F row with DIV 'H' for the year and insurer(s), reads back what the first
        ' UpdateHenkouUmu pass wrote and resets the progress columns. 前処理f and 画面f become 1. 更新f
        ' and ﾁｪｯｸf survive only when flgY1 is 1. The later stage flags, with their dates and
        ' times, survive only when TOTAL equals 削除後total, meaning the flag count did not change.
        ' The method must run between the two UpdateHenkouUmu passes.
        Dim sb As New Text.StringBuilder
        Dim rd As OdbcDataReader = Nothing
        Dim retInfo As String = String.Empty

        UpdateJyoukyouF = False

        Try
            sb.Append("Select * From 状況F as t1")
            sb.Append(String.Format(" Where t1.NENDO = '{0}' And t1.TCD = {1} And t1.DIV = 'H'", gNendo, gTCD))
            sb.Append(String.Format(" AND (({0} = 0 AND t1.HCD = {1}) OR ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND {0} = 1))", g選択, gHCD))
            sb.Append(";")

            rd = db.ExecuteSql2(sb.ToString, -1)

            If rd.HasRows Then

                ' Declared outside the loop but reassigned for every row before use.
                Dim flgY1 As Integer = 0
                Dim totalY1 As Integer = 0
                Dim cnttotalY1 As Integer = 0

                While rd.Read

                    ' From this year on, flgY1 comes from Flg30 for the 市 range (HCD below
                    ' StHcd組); before it, from Flg34. The 組 range reads Flg35 in both cases.
                    If gNendo >= "2018/01/01" Then
                        flgY1 = Convert.ToInt32(If(rd("HCD") < StHcd組, cm.Refer2("変更有無表", "Flg30", String.Format("NENDO='{0}' And TCD = {1} And HCD = {2}", rd("NENDO"), rd("TCD"), rd("HCD")), ""), cm.Refer2("変更有無表", "Flg35", String.Format("NENDO='{0}' And TCD = {1} And HCD = {2}", rd("NENDO"), rd("TCD"), rd("HCD")), "")))
                    Else
                        flgY1 = Convert.ToInt32(If(rd("HCD") < StHcd組, cm.Refer2("変更有無表", "Flg34", String.Format("NENDO='{0}' And TCD = {1} And HCD = {2}", rd("NENDO"), rd("TCD"), rd("HCD")), ""), cm.Refer2("変更有無表", "Flg35", String.Format("NENDO='{0}' And TCD = {1} And HCD = {2}", rd("NENDO"), rd("TCD"), rd("HCD")), "")))
                    End If

                    ' TOTAL is still the value before deletion, because the first pass kept it,
                    ' while 削除後Total holds the recount.
                    totalY1 = Convert.ToInt32(cm.Refer2("変更有無表", "TOTAL", String.Format("NENDO='{0}' And TCD = {1} And HCD = {2}", rd("NENDO"), rd("TCD"), rd("HCD")), ""))

                    cnttotalY1 = Convert.ToInt32(cm.Refer2("変更有無表", "削除後Total", String.Format("NENDO='{0}' And TCD = {1} And HCD = {2}", rd("NENDO"), rd("TCD"), rd("HCD")), ""))

                    sb.Clear()
                    sb.Append("UPDATE 状況F SET")
                    ' 前処理f and 画面f are set to 1 for every matched row, whatever the counts are.
                    sb.Append(String.Format(" NENDO='{0}', TCD={1}, HCD={2}, 前処理f = 1, 画面f = 1", rd("NENDO"), rd("TCD"), rd("HCD")))
                    ' If(...) is the ternary operator, so only the chosen branch runs. Example:
                    ' with flgY1 1 and 更新f 1 the value 1 is kept; with flgY1 0, or a NULL 更新f, it
                    ' becomes 0.
                    sb.Append(String.Format(", 更新f = {0}", If(flgY1 = 1 And Not IsDBNull(rd("更新f")), rd("更新f"), "0")))
                    sb.Append(String.Format(", ﾁｪｯｸf = {0}", If(flgY1 = 1 And Not IsDBNull(rd("ﾁｪｯｸf")), rd("ﾁｪｯｸf"), "0")))
                    ' Example: TOTAL 5 and 削除後Total 5 keep ﾁｪｯｸ未f through 完了f and the dates and
                    ' times as they were; TOTAL 5 and 削除後Total 3 set those flags to 0 and the
                    ' dates and times to null.
                    sb.Append(String.Format(", ﾁｪｯｸ未f = {0}", If(totalY1 = cnttotalY1 And Not IsDBNull(rd("ﾁｪｯｸ未f")), rd("ﾁｪｯｸ未f"), "0")))
                    sb.Append(String.Format(", 印刷f = {0}", If(totalY1 = cnttotalY1 And Not IsDBNull(rd("印刷f")), rd("印刷f"), "0")))
                    sb.Append(String.Format(", 集計f = {0}", If(totalY1 = cnttotalY1 And Not IsDBNull(rd("集計f")), rd("集計f"), "0")))
                    sb.Append(String.Format(", ﾌﾛｯﾋﾟｨf = {0}", If(totalY1 = cnttotalY1 And Not IsDBNull(rd("ﾌﾛｯﾋﾟｨf")), rd("ﾌﾛｯﾋﾟｨf"), "0")))
                    sb.Append(String.Format(", 完了f = {0}", If(totalY1 = cnttotalY1 And Not IsDBNull(rd("完了f")), rd("完了f"), "0")))
                    ' A kept date or time is written back quoted; otherwise the literal null is
                    ' written.
                    sb.Append(String.Format(", ﾁｪｯｸ日付 = {0}", If(totalY1 = cnttotalY1 And Not IsDBNull(rd("ﾁｪｯｸ日付")), String.Format("'{0}'", rd("ﾁｪｯｸ日付")), "null")))
                    sb.Append(String.Format(", ﾁｪｯｸ時間 = {0}", If(totalY1 = cnttotalY1 And Not IsDBNull(rd("ﾁｪｯｸ時間")), String.Format("'{0}'", rd("ﾁｪｯｸ時間")), "null")))
                    sb.Append(String.Format(", 印刷日付 = {0}", If(totalY1 = cnttotalY1 And Not IsDBNull(rd("印刷日付")), String.Format("'{0}'", rd("印刷日付")), "null")))
                    sb.Append(String.Format(", 印刷時間 = {0}", If(totalY1 = cnttotalY1 And Not IsDBNull(rd("印刷時間")), String.Format("'{0}'", rd("印刷時間")), "null")))
                    sb.Append(String.Format(", 報告日付 = {0}", If(totalY1 = cnttotalY1 And Not IsDBNull(rd("報告日付")), String.Format("'{0}'", rd("報告日付")), "null")))
                    sb.Append(String.Format(", 報告時間 = {0}", If(totalY1 = cnttotalY1 And Not IsDBNull(rd("報告時間")), String.Format("'{0}'", rd("報告時間")), "null")))
                    ' DIV is taken from the row itself, so the UPDATE hits exactly the row that
                    ' was read.
                    sb.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And Div = '{3}'", rd("NENDO"), rd("TCD"), rd("HCD"), rd("DIV")))
                    sb.Append(";")

                    ' When the counts differ, a DELETE of this year's 変更申請 '県への報告（成功）' log entries
                    ' is appended to the same batch; it is not limited by TCD or HCD.
                    If Not totalY1 = cnttotalY1 Then

                        sb.Append("Delete From log情報 Where NENDO ='" & gNendo & "' And 業務 = '変更申請' And 動作内容 = '県への報告（成功）';")

                    End If

                    ' The UPDATE, and the log DELETE when it was appended, run in one call.
                    db.ExecuteSql5(sb.ToString, -1)

                End While

            End If

            If String.IsNullOrEmpty(retInfo) = True Then

                UpdateJyoukyouF = True

            Else

                cm.LogWrite(String.Format("{0} {1}", _
                                          System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                          retInfo))

            End If

        Catch ex As Exception

            LogWrite("変申削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)

            Throw ex

        Finally

            If rd IsNot Nothing Then rd.Dispose()

        End Try

    End Function

    ' --------------------------------------------------------------------
    ' Sub: SaveCheckBoxStatus
    ' Description: チェックボックス状態保存
    ' --------------------------------------------------------------------
    Private CheckBoxStatusTbl As New List(Of CheckBoxStatusInfo)

    ''' <summary>
    ''' Snapshot of one checkbox; LoadCheckBoxStatus reads back only _Id and _Checked.
    ''' </summary>
    Private Structure CheckBoxStatusInfo
        Dim _Id As String
        Dim _Text As String
        Dim _Checked As Boolean
        Public Sub New(ByVal Id As String,
                       ByVal Text As String,
                       ByVal [Checked] As Boolean)

            _Id = Id
            _Text = Text
            _Checked = [Checked]
        End Sub
    End Structure

    ''' <summary>
    ''' Records every form checkbox, plus 複保 for gken users, under the Session key CheckBoxStatus,
    ''' so that coming back from 複数選択.aspx restores the same ticks.
    ''' </summary>
    Private Sub SaveCheckBoxStatus()

        CheckBoxStatusTbl.Clear()

        For Each ct In DeleteTableInfoTbl

            Dim cb As CheckBox = CType(Me.Page.FindControl(ct._Id), CheckBox)
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(cb.ID, cb.Text, cb.Checked))

        Next

        If gken.Equals("1") Then

            ' WFリストに複数保険者選択
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(複保.ID, 複保.Text, 複保.Checked))

        End If

        Session("CheckBoxStatus") = CheckBoxStatusTbl

    End Sub

    ' --------------------------------------------------------------------
    ' Sub: LoadCheckBoxStatus
    ' Description: チェックボックス状態復元
    ' --------------------------------------------------------------------
    Private Sub LoadCheckBoxStatus()

        ' Called only on the first load for gken users. Each saved Checked value is applied by
        ' control ID, 複保 included, and Page_Load then reacts to 複保 being checked.
        If Session("CheckBoxStatus") IsNot Nothing Then

            CheckBoxStatusTbl.Clear()
            CheckBoxStatusTbl = CType(Session("CheckBoxStatus"), List(Of CheckBoxStatusInfo))

            For Each cbi In CheckBoxStatusTbl
                CType(Me.Page.FindControl(cbi._Id), CheckBox).Checked = cbi._Checked
            Next

        End If

    End Sub

    ' 存在の有無を取得
    Public Function Exist(db As OdbcDbIf, _
                          pKbn As Integer, _
                          pTable As String, _
                          pData As String, _
                          Optional ByVal pCond As String = "") As Boolean

        ' Builds SELECT pData FROM pTable, with WHERE pCond when pCond is not empty, and reports
        ' whether any row came back. pKbn 1 means True when rows exist; any other pKbn inverts the
        ' result. Example: an empty result gives False with pKbn 1 and True with pKbn 2.
        Dim RdBln As Boolean = False
        Dim _functionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim _sqlStr As String = ""

        _sqlStr = "SELECT " & pData & " FROM " & pTable

        If pCond <> "" Then
            _sqlStr += " WHERE " & pCond
        End If

        _sqlStr += ";"

        Try

            Dim _rs As OdbcDataReader = db.ExecuteSql2(_sqlStr, -1)

            If _rs.HasRows = True Then
                If pKbn = 1 Then
                    RdBln = True    '存在する場合True
                Else
                    RdBln = False
                End If
            Else
                If pKbn = 1 Then
                    RdBln = False    '存在しない場合False
                Else
                    RdBln = True
                End If
            End If

            _rs.Dispose()

        Catch ex As Exception

            LogWrite("変申削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)

            ' The rethrown exception carries the function name in its message and keeps the
            ' original as InnerException.
            Throw New Exception(String.Format("{0} {1}", _
                                              _functionName, _
                                              ex.Message), _
                                ex)

        End Try

        Return RdBln

    End Function


    ' --------------------------------------------------------------------
    ' Function: LogWrite
    ' Description: txetLogファイルの書き込み
    ' --------------------------------------------------------------------
    Private Sub LogWrite(ClassName As String, _
                         FunctionName As String, _
                         ex As Exception)

        ' Writes one line with the client address, browser, session ID and user, followed by the
        ' class, the function and the exception's Source and Message, through cm.LogWrite.
        Dim ComputerIp As String = HttpContext.Current.Request.UserHostAddress
        Dim BrowserType As String = Request.Browser.Browser & Request.Browser.Version
        Dim SessionID As String = String.Empty
        Dim UserID As String = guserid
        Dim LogMsg As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        ' Falls back to Session("USERID") only when guserid is the empty string.
        If String.Empty.Equals(UserID) AndAlso Session("USERID") IsNot Nothing Then
            UserID = CStr(Session("USERID"))
        End If

        If Session IsNot Nothing Then
            SessionID = Session.SessionID
        End If

        cm.LogWrite(String.Format(LogMsg, _
                                  ComputerIp, _
                                  BrowserType, _
                                  SessionID, _
                                  UserID, _
                                  ClassName, _
                                  FunctionName, _
                                  ex.Source, _
                                  ex.Message))

    End Sub

#Region "Option Lock Get"
    ''' <summary>
    ''' Returns 1 only when KLHEN_YM forms a date on or after gﾈﾝﾄﾞ. Example: "2020" becomes
    ''' 2020/01/01. No row or a non-date value gives 0; an exception gives 1.
    ''' </summary>
    Protected Function SysLock_Get() As Integer

        ' Opens its own connection through ConnectKyo and reads KLSYSLOCK for the user's TCD, with
        ' HCD taken from the user's KLUSER row.
        Dim db As New OdbcDbIf
        Dim RdOdbc As Odbc.OdbcDataReader = Nothing
        Dim dbSql As String = ""
        Dim klhen_ym1 As String = ""

        SysLock_Get = 0

        Try
            'EXCEPTION
            db.ConnectKyo("klkyo", "kokuho", "kokuho", -1)

            dbSql = ""
            dbSql += " select"
            dbSql += " KLHEN_YM"
            dbSql += " from KLSYSLOCK"
            dbSql += " where KLHEN = 1"
            dbSql += "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Doubling single quotes keeps a quote in the user ID inside the SQL string literal.
            dbSql += "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            dbSql += ";"

            RdOdbc = db.ExecuteSql2(dbSql, -1)

            If RdOdbc.HasRows = True Then
                ' Only the first returned row is read.
                RdOdbc.Read()

                If Not IsDBNull(RdOdbc("KLHEN_YM")) Then
                    klhen_ym1 = RdOdbc("KLHEN_YM") & "/01/01"
                Else
                    klhen_ym1 = ""
                End If
                If IsDate(klhen_ym1) = False Then

                    SysLock_Get = 0

                ElseIf Date.Parse(klhen_ym1) >= gﾈﾝﾄﾞ Then

                    SysLock_Get = 1

                Else

                    SysLock_Get = 0

                End If

            Else

                SysLock_Get = 0

            End If

        Catch
            ' A failed lookup returns 1, so Prs_ボタンCtrl hides both action buttons in that case.
            SysLock_Get = 1

        Finally

            If RdOdbc IsNot Nothing Then RdOdbc.Dispose()
            db.Dispose()
            db.Disconnect()

        End Try

    End Function

#End Region

#End Region

End Class
