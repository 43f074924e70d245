' Deletes the data of the forms ticked on the page for year gﾈﾝﾄﾞ and the session's prefecture,
' for one insurer or for every insurer with SEL = 1 in 保険者マスタ, and then rebuilds the status tables
' that depend on that data. Page_Load copies the session parameters and builds a list that maps
' each CHK_ checkbox to its tables, or restores that list from Session. Prs_ボタンCtrl then disables
' the checkboxes that the year rules exclude and sets the state of the delete button. 削除実行_Click
' runs KBN削 for each ticked table inside one transaction and afterwards calls UpdateUmuTable,
' which uses ClsHeAn, UpdateCyouJyoukyou, ValidateTotalCount and KBKCL to keep or reset the 調状況Ｆ
' progress flags. 状況有無_Click separately deletes 調状況Ｆ and 決定有無表 rows, and the tick states survive a
' trip to 複数選択.aspx through Session.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.Odbc
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports System.Collections.Generic

Public Class 変決削除
    Inherits System.Web.UI.Page

    '********************************************
    '削除項目リスト用構造体
    '********************************************
    Private Structure ControlTargetTableInfo
        ''' <summary>
        ''' _Id must match a CheckBox ID on the page, because every loop resolves it with
        ''' Page.FindControl and casts the result to CheckBox. _YoshikiName holds that checkbox's
        ''' Text as it was when the list was built, and Prs_ボタンCtrl compares its literals against
        ''' this stored text.
        ''' </summary>
        Dim _Id As String         '対象コントロールID(CHK_Y101等)
        Dim _YoshikiName As String '様式名
        ''' <summary>
        ''' Each name becomes the table of a DELETE built by KBN削. Because this is a list, one
        ''' checkbox can clear several tables, as CHK_Y111 and CHK_Y112 do with two tables each.
        ''' </summary>
        Dim _TableNames As List(Of String)        '対象テーブル名

        ''' <summary>
        ''' KBN削 adds a DIV condition only when this value is above 0. Every entry built in
        ''' Page_Load passes 0, so those deletes filter only by year, prefecture and insurer.
        ''' </summary>
        Dim _Kbn As Integer  '区分(設定なし=0)

        Public Sub New(ByVal Id As String, ByVal YoshikiName As String, ByVal TableNames As List(Of String), ByVal Kbn As Integer)
            Me._Id = Id
            Me._YoshikiName = YoshikiName
            Me._TableNames = TableNames
            Me._Kbn = Kbn
        End Sub
    End Structure

    '********************************************
    '決定について更新する対象のテーブル用構造体
    '********************************************
    Private Structure DefSettingFlag
        Dim _TargetTable As String '対象テーブル名
        Dim _Kbn As Integer '対象区分
        Dim _FlgNo As Integer  'テーブルのフラグ(CODE "00"の記録項目記録)

        Public Sub New(ByVal TargetTable As String, ByVal Kbn As Integer, ByVal FlagNo As Integer)
            Me._TargetTable = TargetTable
            Me._Kbn = Kbn
            Me._FlgNo = FlagNo
        End Sub
    End Structure

    'CheckBoxのステータスリスト用構造体
    Private Structure CheckBoxStatusInfo
        ''' <summary>
        ''' Snapshot of one checkbox stored in Session("CheckBoxStatus"). LoadCheckBoxStatus looks
        ''' each entry up by _Id and restores only _Checked; _Text is saved but never read back.
        ''' </summary>
        Dim _Id As String
        Dim _Text As String
        Dim _Checked As Boolean

        Public Sub New(ByVal Id As String, ByVal Text As String, ByVal Checked As Boolean)
            Me._Id = Id
            Me._Text = Text
            Me._Checked = Checked
        End Sub
    End Structure

    ''' <summary>
    ''' These fields are copies of the session Param values and are taken again from Session on
    ''' every request in Page_Load. A change to them lasts only for the current request unless pm is
    ''' written back to Session, as 複数保険者_Click does for the menu fields.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' gﾈﾝﾄﾞ drives every year-dependent choice here: which table CHK_Y108 clears, which checkboxes
    ''' are disabled, and which status tables are rebuilt. It is also the 年度/NENDO value placed in
    ''' every SQL condition.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gklpara As String = ""
    Dim gken As String = ""  '国保連合会区分
    Dim ggap As String = ""  '業務期間
    Dim gopt1 As String = ""
    Dim gopt3 As String = ""
    Dim gLock As Integer = 0
    Dim gmenu As String
    Dim gmenu1 As String
    Dim gmenu2 As String
    Dim gmenu3 As String
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String

    Dim gchkkey As String '保険者選択区分 0:単一 1:単一2:複数 3:国保連
    Dim gupdchk() As String = New String(8) {}

    Dim cm As New ClsCommon(), pm As ClsCommon.Param_Struct
    Dim db As New OdbcDbIf
    ''' <summary>
    ''' True only between a successful DbOpen and the matching DbClose. The Finally block of
    ''' 削除実行_Click tests it, so a connection that never opened is not closed.
    ''' </summary>
    Dim ConFlg As Boolean = False
    ''' <summary>
    ''' Built once per session in Page_Load and restored from Session("DeleteTableInfoTbl") after
    ''' that. Every checkbox loop on this page walks this list instead of the control tree, so a
    ''' checkbox missing from it is never enabled, counted or deleted.
    ''' </summary>
    Private DeleteTableInfoTbl As New List(Of ControlTargetTableInfo)()  '削除対象テーブル一覧
    ''' <summary>
    ''' SaveCheckBoxStatus fills this list before the page leaves for 複数選択.aspx, and
    ''' LoadCheckBoxStatus replaces it with the Session copy.
    ''' </summary>
    Private CheckBoxStatusTbl As New List(Of CheckBoxStatusInfo)() '一覧のCheckBoxの状態リスト

    ''' <summary>
    ''' Insurer-code bounds used in the BETWEEN filters. The 全 pair (1 to 887) limits the deletes
    ''' and the ClsHeAn updates, and the 市 pair (1 to 299) limits the 調状況Ｆ rebuild in
    ''' UpdateUmuTable.
    ''' </summary>
    Private Const StHcd全 = 1
    Private Const EdHcd全 = 887

    Private Const StHcd市 = 1
    Private Const EdHcd市 = 299

    Private Const StHcd組 = 300
    Private Const EdHcd組 = 887

    '調定一覧（調状況Ｆ）のCodeへの読込みに関する定数
    Private Const cSystemTypeValue_shicyouson As String = "0" '調定一覧の保険者区分（保険者コード）
    Private Const cSystemTypeValue_todoufuken As String = "1" '調定一覧の保険者区分（全国）

    ''' <summary>
    ''' Runs on every request. It restores the session parameters, makes sure the checkbox-to-table
    ''' list exists, fills the header fields on the first request only, and ends by recomputing
    ''' checkbox and button states with Prs_ボタンCtrl.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'セッションオブジェクト作成 
        If Session("Param") Is Nothing Then
            ' Response.Redirect with one argument ends the response, so the copies below run only
            ' when Session("Param") exists.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        ' Every value read later on this page comes from these copies and not from Session
        ' directly. The exceptions are UpdateCyouJyoukyou, which reads its own copy of Param, and
        ' LogWrite, which may fall back to Session("USERID").
        gklpara = pm.gklpara
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gken = pm.gken
        ggap = pm.ggap '業務期間(開始/終了)
        gopt3 = pm.gopt3

        gmenu = pm.gmenu
        gmenu1 = pm.gmenu1
        gmenu2 = pm.gmenu2
        gmenu3 = pm.gmenu3

        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3

        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' The list is built only when Session does not hold it. The control texts and the year
        ' test for CHK_Y108 are therefore captured on the first request and reused until 終了_Click
        ' removes the key.
        If Session("DeleteTableInfoTbl") Is Nothing Then
            DeleteTableInfoTbl.Clear()
            ' Each entry pairs a checkbox ID with its current Text and the tables its deletion
            ' clears. A Kbn of 0 means KBN削 adds no DIV filter.
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y101", Me.CHK_Y101.Text, New List(Of String) From {"連動基礎表1"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y102", Me.CHK_Y102.Text, New List(Of String) From {"連動基礎表2"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y103", Me.CHK_Y103.Text, New List(Of String) From {"連動基礎表3"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y104", Me.CHK_Y104.Text, New List(Of String) From {"様式M5"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y105", Me.CHK_Y105.Text, New List(Of String) From {"様式M3"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y106", Me.CHK_Y106.Text, New List(Of String) From {"様式M4"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y107", Me.CHK_Y107.Text, New List(Of String) From {"様式X1"}, 0))
            ' gﾈﾝﾄﾞ is compared with a string literal, which VB converts to a Date. Before this
            ' cutoff CHK_Y108 clears 様式X2; otherwise it clears 様式X3, the same table as CHK_Y109,
            ' so ticking both just repeats one DELETE whose second run matches no rows.
            If gﾈﾝﾄﾞ < "2018/01/01" Then
                DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y108", Me.CHK_Y108.Text, New List(Of String) From {"様式X2"}, 0))
            Else
                DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y108", Me.CHK_Y108.Text, New List(Of String) From {"様式X3"}, 0))
            End If
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y109", Me.CHK_Y109.Text, New List(Of String) From {"様式X3"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y110", Me.CHK_Y110.Text, New List(Of String) From {"様式X4"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y111", Me.CHK_Y111.Text, New List(Of String) From {"様式Y11", "様式Y12"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y112", Me.CHK_Y112.Text, New List(Of String) From {"様式Y21", "様式Y22"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y113", Me.CHK_Y113.Text, New List(Of String) From {"様式Y3"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y114", Me.CHK_Y114.Text, New List(Of String) From {""}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y115", Me.CHK_Y115.Text, New List(Of String) From {""}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y116", Me.CHK_Y116.Text, New List(Of String) From {""}, 0))

            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y201", Me.CHK_Y201.Text, New List(Of String) From {"様式OF"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y202", Me.CHK_Y202.Text, New List(Of String) From {"様式24"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y203", Me.CHK_Y203.Text, New List(Of String) From {"様式26"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y204", Me.CHK_Y204.Text, New List(Of String) From {"様式31"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y205", Me.CHK_Y205.Text, New List(Of String) From {"様式27"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y206", Me.CHK_Y206.Text, New List(Of String) From {"様式3"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y207", Me.CHK_Y207.Text, New List(Of String) From {"様式32"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y208", Me.CHK_Y208.Text, New List(Of String) From {"様式4"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y209", Me.CHK_Y209.Text, New List(Of String) From {"様式42"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y210", Me.CHK_Y210.Text, New List(Of String) From {"様式5"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y211", Me.CHK_Y211.Text, New List(Of String) From {"様式2"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y212", Me.CHK_Y212.Text, New List(Of String) From {"様式21"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y213", Me.CHK_Y213.Text, New List(Of String) From {"様式032"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y214", Me.CHK_Y214.Text, New List(Of String) From {"様式33"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y215", Me.CHK_Y215.Text, New List(Of String) From {"様式22"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y216", Me.CHK_Y216.Text, New List(Of String) From {"様式DE"}, 0))

            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y301", Me.CHK_Y301.Text, New List(Of String) From {"様式Q"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y302", Me.CHK_Y302.Text, New List(Of String) From {"様式T"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y303", Me.CHK_Y303.Text, New List(Of String) From {"様式U"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y304", Me.CHK_Y304.Text, New List(Of String) From {"様式AC"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y305", Me.CHK_Y305.Text, New List(Of String) From {"様式AD"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y306", Me.CHK_Y306.Text, New List(Of String) From {"様式AE"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y307", Me.CHK_Y307.Text, New List(Of String) From {"様式AF"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y308", Me.CHK_Y308.Text, New List(Of String) From {"様式AG"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y309", Me.CHK_Y309.Text, New List(Of String) From {"様式AI"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y310", Me.CHK_Y310.Text, New List(Of String) From {"様式AJ"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y311", Me.CHK_Y311.Text, New List(Of String) From {"様式AL"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y312", Me.CHK_Y312.Text, New List(Of String) From {"様式AM"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y313", Me.CHK_Y313.Text, New List(Of String) From {"様式AM2"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y314", Me.CHK_Y314.Text, New List(Of String) From {"様式AN"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y315", Me.CHK_Y315.Text, New List(Of String) From {"様式AP"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y316", Me.CHK_Y316.Text, New List(Of String) From {"様式AP2"}, 0))

            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y401", Me.CHK_Y401.Text, New List(Of String) From {"様式AP3"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y402", Me.CHK_Y402.Text, New List(Of String) From {"様式AR"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y403", Me.CHK_Y403.Text, New List(Of String) From {"様式AR2"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y404", Me.CHK_Y404.Text, New List(Of String) From {"様式AS"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y405", Me.CHK_Y405.Text, New List(Of String) From {"様式AT"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y406", Me.CHK_Y406.Text, New List(Of String) From {"様式AU"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y407", Me.CHK_Y407.Text, New List(Of String) From {"様式AV"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y408", Me.CHK_Y408.Text, New List(Of String) From {"様式AW"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y409", Me.CHK_Y409.Text, New List(Of String) From {"様式AY"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y410", Me.CHK_Y410.Text, New List(Of String) From {"様式AZ"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y411", Me.CHK_Y411.Text, New List(Of String) From {"様式BA"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y412", Me.CHK_Y412.Text, New List(Of String) From {"様式BB"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y413", Me.CHK_Y413.Text, New List(Of String) From {"様式BC"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y414", Me.CHK_Y414.Text, New List(Of String) From {"様式BD"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y415", Me.CHK_Y415.Text, New List(Of String) From {"様式BE"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y416", Me.CHK_Y416.Text, New List(Of String) From {"様式BF"}, 0))

            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y501", Me.CHK_Y501.Text, New List(Of String) From {"様式BG"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y502", Me.CHK_Y502.Text, New List(Of String) From {"様式BH"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y503", Me.CHK_Y503.Text, New List(Of String) From {"様式Z"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y504", Me.CHK_Y504.Text, New List(Of String) From {"様式1"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y505", Me.CHK_Y505.Text, New List(Of String) From {"様式BI"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y506", Me.CHK_Y506.Text, New List(Of String) From {"様式BJ"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y507", Me.CHK_Y507.Text, New List(Of String) From {"様式BK"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y508", Me.CHK_Y508.Text, New List(Of String) From {"様式BL"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y509", Me.CHK_Y509.Text, New List(Of String) From {"様式AR3"}, 0))

            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y510", Me.CHK_Y510.Text, New List(Of String) From {"様式BM"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y511", Me.CHK_Y511.Text, New List(Of String) From {"様式BN"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y512", Me.CHK_Y512.Text, New List(Of String) From {"様式BO"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y513", Me.CHK_Y513.Text, New List(Of String) From {"様式BP"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y514", Me.CHK_Y514.Text, New List(Of String) From {"様式BQ"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y515", Me.CHK_Y515.Text, New List(Of String) From {"様式BR"}, 0))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y516", Me.CHK_Y516.Text, New List(Of String) From {""}, 0))

            ' Stored in Session so that later postbacks and the return from 複数選択.aspx reuse this
            ' list instead of building it again.
            Session("DeleteTableInfoTbl") = DeleteTableInfoTbl
        Else
            DeleteTableInfoTbl = DirectCast(Session("DeleteTableInfoTbl"), List(Of ControlTargetTableInfo))
        End If

        ' The header fields and the 複保 controls are set only on the first request. On postbacks
        ' their values come back with the posted page.
        If IsPostBack = False Then


            Me.NENDO.ReadOnly = True
            Me.TCD.ReadOnly = True
            Me.TNM.ReadOnly = True
            Me.HNM.ReadOnly = True

            ' For this one year value, the date passed to cm.GetWareki is moved five months later.
            ' In both branches the date is passed as yyyyMMdd text, and 年度 is appended to the
            ' result.
            If gﾈﾝﾄﾞ = "2019/01/01" Then
                Me.NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
            Else
                Me.NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            End If
            ' Codes are zero-padded for display: prefecture 7 becomes "07" and insurer 12 becomes
            ' "012". The padded text is then placed inside the lookup conditions passed to
            ' cm.Refer.
            Me.TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            Me.TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & Me.TCD.Text, "")
            Me.HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The HNM condition mixes the raw prefecture number with the padded HCD text, for
            ' example TCD = 7 AND HCD = 012.
            Me.HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & Me.HCD.Text, "")
            Label1.Text = "調交　変更決定データ削除"
            複保.Visible = False
            複数保険者.Visible = False

            ' The multi-insurer controls are shown only when gken is "1", and only then is the
            ' saved tick state restored. This must happen before the 複保 test below, so that a
            ' restored 複保 tick switches the header into multi-insurer mode.
            If gken.Equals("1") Then
                複保.Visible = True
                複保.AutoPostBack = True
                複数保険者.Visible = True
                ' Brings back the ticks saved by SaveCheckBoxStatus, including 複保, after the user
                ' returns from 複数選択.aspx.
                LoadCheckBoxStatus() ' 遷移前の状態に戻す
            End If

            削除実行.OnClientClick = "return confirm('選択されている様式を削除しますか？');"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"

            ' When 複保 is ticked the header no longer names one insurer. 状況有無_Click requires HNM to
            ' be non-empty, and this text keeps that true.
            If 複保.Checked = True Then
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If

        End If

        ' Called on every request, after posted checkbox values are loaded. Enabled states and the
        ' delete button therefore match the year and the ticks before any click handler runs.
        Prs_ボタンCtrl()

    End Sub


    ''' <summary>
    ''' Resets every listed checkbox to enabled, black and AutoPostBack, so that Prs_ボタンCtrl starts
    ''' from a clean state and then disables only what its year rules exclude. AutoPostBack makes
    ''' each tick post back, which raises SEL_CheckedChanged.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOn()

        For Each Item In DeleteTableInfoTbl.Distinct()
            ' FindControl searches the page's naming container; the cast fails if the ID is
            ' missing or is not a CheckBox.
            Dim cntrl = DirectCast(Page.FindControl(Item._Id), CheckBox)

            cntrl.Enabled = True
            cntrl.ForeColor = Drawing.Color.Black
            cntrl.AutoPostBack = True

        Next Item
    End Sub

    ''' <summary>
    ''' Greys the text of every listed checkbox but leaves it enabled, unlike the disabling done in
    ''' Prs_ボタンCtrl.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOff()
        For Each Item In DeleteTableInfoTbl.Distinct()
            Dim cntrl = DirectCast(Page.FindControl(Item._Id), CheckBox)

            cntrl.Enabled = True
            cntrl.ForeColor = Drawing.Color.Gray

        Next Item

    End Sub


    ''' <summary>
    ''' Recomputes which checkboxes can be used for gﾈﾝﾄﾞ. Prs_ボタンCtrlOn first enables everything,
    ''' then each year rule disables the entries whose stored text matches its literals; no rule
    ''' enables anything, so their order does not change the result. It ends by setting the
    ''' visibility of the delete and clear buttons and the delete button's enabled state.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()


        Prs_ボタンCtrlOn()

        ' Entries whose checkbox had no text when the list was built are always disabled.
        For Each Item In DeleteTableInfoTbl.Where(Function(x) String.IsNullOrEmpty(x._YoshikiName))
            Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)

            cntrl.Enabled = False
            cntrl.ForeColor = Drawing.Color.Gray
        Next Item

        ' Each block below compares gﾈﾝﾄﾞ with a cutoff literal converted to Date and disables the
        ' matching forms. Matching uses the exact full-width text, so a checkbox whose Text
        ' differs in spacing or character width stays enabled.
        If gﾈﾝﾄﾞ >= "2025/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) x._YoshikiName.Equals("様式 Ｕ"))
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)

                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        End If

        If gﾈﾝﾄﾞ <= "2024/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) x._YoshikiName.Equals("様式 ＢＱ"))
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        End If

        If gﾈﾝﾄﾞ <= "2024/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) x._YoshikiName.Equals("様式 ＢＲ"))
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        End If

        If gﾈﾝﾄﾞ >= "2024/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) x._YoshikiName.Equals("様式 ＡＥ"))
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        End If
        If gﾈﾝﾄﾞ <= "2023/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) x._YoshikiName.Equals("様式 ＢＰ"))
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        End If


        ' From this cutoff on, several forms are disabled together. The conditions are joined with
        ' Or, so any one matching text selects the entry.
        If gﾈﾝﾄﾞ >= "2023/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                 x._YoshikiName.Equals("様式 ＡＩ") _
                                Or x._YoshikiName.Equals("様式 ＡＪ") _
                                Or x._YoshikiName.Equals("様式 ＡＴ") _
                                Or x._YoshikiName.Equals("様式 ＡＷ") _
                                Or x._YoshikiName.Equals("様式 ＢＪ")
                                )
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        End If
        If gﾈﾝﾄﾞ <= "2022/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                x._YoshikiName.Equals("様式 ＢＭ") _
                               Or x._YoshikiName.Equals("様式 ＢＮ") _
                               Or x._YoshikiName.Equals("様式 ＢＯ")
                               )

                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        End If

        If gﾈﾝﾄﾞ >= "2022/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                 x._YoshikiName.Equals("様式 ＡＬ") _
                                 Or x._YoshikiName.Equals("様式 ＢＬ") _
                                )
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        End If

        If gﾈﾝﾄﾞ >= "2021/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                x._YoshikiName.Equals("様式 ＢＩ") _
                               )
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        End If

        ' This pair of branches always disables one group or the other: the ＢＨ entry from the
        ' cutoff on, or the ＢＪ, ＢＫ and ＢＬ entries before it.
        If gﾈﾝﾄﾞ >= "2020/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                x._YoshikiName.Equals("様式 ＢＨ") _
                               )
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        Else
            For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                x._YoshikiName.Equals("様式 ＢＪ") _
                               Or x._YoshikiName.Equals("様式 ＢＫ") _
                               Or x._YoshikiName.Equals("様式 ＢＬ")
                               )
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        End If

        ' The earlier-year branch nests further cutoffs, so an older gﾈﾝﾄﾞ collects every rule
        ' whose cutoff it falls before. A year before all three inner cutoffs loses ＢＩ, ＡＭ－２, ＢＧ,
        ' ＢＨ and the entries whose texts equal CHK_Y413 to CHK_Y416.
        If gﾈﾝﾄﾞ < "2019/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                x._YoshikiName.Equals("様式 ＢＩ") _
                               )
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item

            If gﾈﾝﾄﾞ < "2018/01/01" Then
                For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                    x._YoshikiName.Equals("様式 ＡＭ－２") _
                                   Or x._YoshikiName.Equals("様式 ＢＧ") _
                                   Or x._YoshikiName.Equals("様式 ＢＨ")
                                   )
                    Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                    cntrl.Enabled = False
                    cntrl.ForeColor = Drawing.Color.Gray
                Next Item
            End If

            If gﾈﾝﾄﾞ < "2017/01/01" Then
                ' These rules compare against the live control Text instead of a literal. The list
                ' stored the same Text when it was built, so each rule matches its own entry as
                ' long as that text is unchanged.
                For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                    x._YoshikiName.Equals(CHK_Y414.Text) _
                                   Or x._YoshikiName.Equals(CHK_Y415.Text) _
                                   Or x._YoshikiName.Equals(CHK_Y416.Text)
                                   )
                    Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                    cntrl.Enabled = False
                    cntrl.ForeColor = Drawing.Color.Gray
                Next Item
            End If

            If gﾈﾝﾄﾞ < "2016/01/01" Then
                For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                    x._YoshikiName.Equals(CHK_Y413.Text)
                                   )
                    Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                    cntrl.Enabled = False
                    cntrl.ForeColor = Drawing.Color.Gray
                Next Item
            End If

        Else
            ' In the later-year branch, the entries whose texts are listed here are disabled in
            ' addition to those handled by the rules above.
            If gﾈﾝﾄﾞ >= "2018/01/01" Then
                For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                     x._YoshikiName.Equals("連動基礎表（その２）") _
                                    Or x._YoshikiName.Equals("連動基礎表（その３）") _
                                    Or x._YoshikiName.Equals("様式Ｍ５") _
                                    Or x._YoshikiName.Equals("様式Ｍ３") _
                                    Or x._YoshikiName.Equals("様式Ｍ４") _
                                    Or x._YoshikiName.Equals("基礎表Ｘ（その３）") _
                                    Or x._YoshikiName.Equals("基礎表Ｘ（その４）") _
                                    Or x._YoshikiName.Equals("様式第２") _
                                    Or x._YoshikiName.Equals("様式 Ｅ") _
                                    Or x._YoshikiName.Equals("様式 ＢＣ") _
                                    Or x._YoshikiName.Equals("様式 ＢＤ") _
                                    Or x._YoshikiName.Equals("様式第１")
                                   )
                    Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                    cntrl.Enabled = False
                    cntrl.ForeColor = Drawing.Color.Gray
                Next Item
            End If
        End If

        ' This test uses a strict >, unlike the >= used elsewhere, so a gﾈﾝﾄﾞ equal to the cutoff
        ' leaves the CHK_Y407 entry enabled.
        If gﾈﾝﾄﾞ > "2015/01/01" Then
            For Each Item In DeleteTableInfoTbl.Where(Function(x) _
                                    x._YoshikiName.Equals(CHK_Y407.Text)
                                   )
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)
                cntrl.Enabled = False
                cntrl.ForeColor = Drawing.Color.Gray
            Next Item
        End If

        ' 複数保険者 can be used only while 複保 is ticked; green marks it as active.
        If gken.Equals("1") Then
            複数保険者.Enabled = 複保.Checked
            複数保険者.ForeColor = IIf(複保.Checked = True, Drawing.Color.Green, Drawing.Color.Gray)
        End If

        '削除ボタンは常に表示
        削除実行.Visible = True
        状況有無.Visible = True

        ' The lock lookup runs only when gopt3 is "1" or "2". A result of 1 hides both the delete
        ' and the clear-progress buttons, so neither click handler can be reached from the page.
        If (gopt3 = "1" Or gopt3 = "2") Then

            If SysLock_Get() = 1 Then
                削除実行.Visible = False
                状況有無.Visible = False
            End If

        End If

        ' Runs last, so the delete button reflects the tick states left after this request's
        ' enabling.
        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' 各チェックボックスの状態を見て削除ボタンを有効/無効制御する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDelButtonStatus()
        ' The delete button turns enabled and red as soon as one listed checkbox is ticked, and
        ' grey and disabled when none is. Exit For stops at the first tick, and a ticked checkbox
        ' counts even if it is disabled.
        Dim delBtnEnabled As Boolean = False

        For Each item As ControlTargetTableInfo In DeleteTableInfoTbl
            ' Every entry must resolve to a CheckBox, or the cast fails.
            Dim chk As CheckBox = CType(Page.FindControl(item._Id), CheckBox)

            If chk.Checked Then
                delBtnEnabled = True
                Exit For
            End If
        Next

        If delBtnEnabled Then
            'CHECK時
            削除実行.Enabled = True
            削除実行.ForeColor = Drawing.Color.Red
        Else
            'ALL 未CHECK時
            削除実行.Enabled = False
            削除実行.ForeColor = Drawing.Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' Deletes the rows of every ticked form for gﾈﾝﾄﾞ and the current prefecture, for one insurer
    ''' or for all SEL = 1 insurers. It then rebuilds the dependent status tables and reports the
    ''' outcome with an alert.
    ''' </summary>
    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click
        Dim g複票 As Integer = 0
        ' When g複票 is 1, KBN削 and the later updates select insurers by SEL = 1 instead of by
        ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.
        If 複保.Checked = True Then g複票 = 1


        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim secondMsg As String

        Try
            ' DbOpen sets ConFlg, which the Finally block checks before calling DbClose.
            DbOpen()

            ' Every KBN削 delete runs between BeginTransaction and CommitTransaction. An exception
            ' from any of them reaches the Catch, which calls RollbackTransaction before any
            ' commit.
            db.BeginTransaction()

            For Each Item In DeleteTableInfoTbl.Distinct()
                Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox) 'コントロールを探す

                ' Only ticked entries are deleted, whether the checkbox is enabled or not.
                If cntrl.Checked Then 'チェックがある場合

                    'チェックされたコントロールに紐付くテーブル情報リストから、必要なテーブル情報を取り出す
                    For Each テーブル情報 In Item._TableNames
                        ' Each table of the entry is deleted over the full insurer range 1 to 887
                        ' with the entry's Kbn. For example, a ticked CHK_Y111 makes two KBN削
                        ' calls, one for 様式Y11 and one for 様式Y12.
                        KBN削(テーブル情報, Item._Kbn, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, g複票, StHcd全, EdHcd全)
                    Next テーブル情報

                End If
            Next Item

            ' The status-table updates below run after this commit. Their success or failure
            ' changes only the message and the log, not the deletions already made.
            db.CommitTransaction()

            secondMsg = String.Empty
            ' UpdateUmuTable returns False when a ClsHeAn update fails, when UpdateCyouJyoukyou
            ' fails, or when it catches an exception.
            If UpdateUmuTable(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, g複票) = False Then
                secondMsg = "決定有無表テーブル、あるいは調状況Fテーブルは更新されませんでした。"
            End If
            If String.IsNullOrEmpty(secondMsg) Then
                ' The operation log entry is written only on full success. On the partial path,
                ' the method name and the message go to cm.LogWrite instead.
                cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, Me.HNM.Text, "変更決定", "削除処理（一括）", "")
                JMsgBox("調交 変更決定", "削除しました。")

            Else
                cm.LogWrite(String.Format("{0} {1}", strMethodName, secondMsg))
                JMsgBox("調交 変更決定", "削除は行えませんでした。")
            End If
        Catch ex As Exception
            ' Exceptions from DbOpen, KBN削 or the commit end here. The detail is written with
            ' LogWrite, and the user sees only a generic failure alert.
            db.RollbackTransaction()
            LogWrite("変決削除", strMethodName, ex)
            JMsgBox("調交 変更決定", "変更決定データの削除に失敗しました。")
        Finally
            If ConFlg Then
                DbClose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Prs_ボタンCtrl runs first so that Enabled reflects the year rules; only enabled checkboxes are
    ''' then ticked, and disabled entries keep their state.
    ''' </summary>
    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click

        Prs_ボタンCtrl()

        For Each Item In DeleteTableInfoTbl.Distinct
            Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)

            ' Disabled entries are skipped, so ticking everything never selects a form that does
            ' not apply to gﾈﾝﾄﾞ.
            If cntrl.Enabled Then
                cntrl.Checked = True
            End If
        Next Item

        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' Unticks every listed checkbox, enabled or not, so SetDelButtonStatus then always disables
    ''' the delete button.
    ''' </summary>
    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click
        For Each Item In DeleteTableInfoTbl.Distinct
            Dim cntrl As CheckBox = CType(Page.FindControl(Item._Id), CheckBox)

            cntrl.Checked = False
        Next Item

        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Leaves for 複数選択.aspx. The ticks are saved to Session first; pm.gmenu is set to this page and
    ''' the other menu fields are cleared before pm is written back to Session("Param"). On return,
    ''' Page_Load restores the ticks because gken is "1" whenever this button is visible.
    ''' </summary>
    Protected Sub 複数保険者_Click(sender As Object, e As EventArgs) Handles 複数保険者.Click
        SaveCheckBoxStatus()  ' CheckBoxの状態を保存する
        pm.gmenu = "変決削除.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Response.Redirect("複数選択.aspx")

    End Sub

    ''' <summary>
    ''' Clears progress for gﾈﾝﾄﾞ by deleting the matching 調状況Ｆ rows (DIV 'O' only) and 決定有無表 rows
    ''' (any DIV), for one insurer or for every SEL = 1 insurer of the prefecture. It uses its own
    ''' local cm and db, not the page fields. No transaction is begun, so if the second DELETE
    ''' throws, the first one's effect remains and the exception text is shown.
    ''' </summary>
    Protected Sub 状況有無_Click(sender As Object, e As EventArgs) Handles 状況有無.Click
        Dim cm As New ClsCommon()
        Dim db As New OdbcDbIf
        Dim strSQL As String = ""

        ' HNM holds either the insurer name or the multi-insurer text. When it is empty no insurer
        ' is identified, and nothing is deleted.
        If Me.HNM.Text = "" Then
            JMsgBox("調交 変更決定", "削除を行う保険者を選択して下さい。")
            Exit Sub
        End If

        ' Same mode switch as in 削除実行_Click: 1 when 複保 is ticked.
        Dim g複票 As Integer = IIf(複保.Checked = True, 1, 0)

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)

            ''      ''進捗状況リセット''
            strSQL = ""
            strSQL = strSQL & " DELETE FROM 調状況Ｆ as tb1"

            strSQL = strSQL _
                            & "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Single mode filters on gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ. Multi mode uses a correlated subquery, so a row
            ' is deleted only when its insurer has SEL = 1 in 保険者マスタ.
            If g複票 = 0 Then
                strSQL = strSQL _
                            & "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                strSQL = strSQL _
                            & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            ' BETWEEN with the same value on both sides matches only a nendo equal to gﾈﾝﾄﾞ. The
            ' Date is turned into text by VB's default conversion when it is concatenated.
            strSQL = strSQL _
                            & "    AND tb1.div = 'O'" _
                            & "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'" _
                            & "                      AND '" & gﾈﾝﾄﾞ & "'"

            db.ExecuteSql5(strSQL, -1)

            ''      ''決定有無表リセット''
            strSQL = ""
            ' Second statement, sent as its own ExecuteSql5 call after the 調状況Ｆ delete has run.
            strSQL = strSQL & " DELETE FROM 決定有無表 as tb1"

            strSQL = strSQL _
                            & "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            If g複票 = 0 Then
                strSQL = strSQL _
                            & "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                strSQL = strSQL _
                            & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"

            End If
            ' Unlike the first DELETE, this one has no div condition, so every 決定有無表 row of that
            ' year and insurer is removed.
            strSQL = strSQL _
                            & "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'" _
                            & "                      AND '" & gﾈﾝﾄﾞ & "'"

            db.ExecuteSql5(strSQL, -1)

            ''      'ログ記録''
            Call cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, Me.HNM.Text, "変更決定", "削除処理（一括）進行状況", "")

            ' Shown only when both deletes finished without an exception; any error skips the
            ' alert and the log line above it.
            JMsgBox("調交 変更決定", "進行状況をクリアしました。")

        Catch ex As Exception
            JMsgBox("調交 変更決定 エラー", ex.Message)
        Finally
            db.Dispose()
            db.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Removing both Session keys makes the next visit rebuild the checkbox-to-table list from the
    ''' current texts and gﾈﾝﾄﾞ, and start with no saved ticks.
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Session.Remove("CheckBoxStatus")  'CheckBoxの状態は破棄
        Session.Remove("DeleteTableInfoTbl")  'DeleteTableの状態は破棄
        Response.Redirect("補助MENU.aspx")
    End Sub

    ''' <summary>
    ''' Every listed checkbox posts back on change, because Prs_ボタンCtrlOn sets AutoPostBack, and
    ''' lands here to re-evaluate the delete button.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_Y101.CheckedChanged,
                                                                             CHK_Y102.CheckedChanged,
                                                                             CHK_Y103.CheckedChanged,
                                                                             CHK_Y104.CheckedChanged,
                                                                             CHK_Y105.CheckedChanged,
                                                                             CHK_Y106.CheckedChanged,
                                                                             CHK_Y107.CheckedChanged,
                                                                             CHK_Y108.CheckedChanged,
                                                                             CHK_Y109.CheckedChanged,
                                                                             CHK_Y110.CheckedChanged,
                                                                             CHK_Y111.CheckedChanged,
                                                                             CHK_Y112.CheckedChanged,
                                                                             CHK_Y113.CheckedChanged,
                                                                             CHK_Y114.CheckedChanged,
                                                                             CHK_Y115.CheckedChanged,
                                                                             CHK_Y116.CheckedChanged,
                                                                             CHK_Y201.CheckedChanged,
                                                                             CHK_Y202.CheckedChanged,
                                                                             CHK_Y203.CheckedChanged,
                                                                             CHK_Y204.CheckedChanged,
                                                                             CHK_Y205.CheckedChanged,
                                                                             CHK_Y206.CheckedChanged,
                                                                             CHK_Y207.CheckedChanged,
                                                                             CHK_Y208.CheckedChanged,
                                                                             CHK_Y209.CheckedChanged,
                                                                             CHK_Y210.CheckedChanged,
                                                                             CHK_Y211.CheckedChanged,
                                                                             CHK_Y212.CheckedChanged,
                                                                             CHK_Y213.CheckedChanged,
                                                                             CHK_Y214.CheckedChanged,
                                                                             CHK_Y215.CheckedChanged,
                                                                             CHK_Y216.CheckedChanged,
                                                                             CHK_Y301.CheckedChanged,
                                                                             CHK_Y302.CheckedChanged,
                                                                             CHK_Y303.CheckedChanged,
                                                                             CHK_Y304.CheckedChanged,
                                                                             CHK_Y305.CheckedChanged,
                                                                             CHK_Y306.CheckedChanged,
                                                                             CHK_Y307.CheckedChanged,
                                                                             CHK_Y308.CheckedChanged,
                                                                             CHK_Y309.CheckedChanged,
                                                                             CHK_Y310.CheckedChanged,
                                                                             CHK_Y311.CheckedChanged,
                                                                             CHK_Y312.CheckedChanged,
                                                                             CHK_Y313.CheckedChanged,
                                                                             CHK_Y314.CheckedChanged,
                                                                             CHK_Y315.CheckedChanged,
                                                                             CHK_Y316.CheckedChanged,
                                                                             CHK_Y401.CheckedChanged,
                                                                             CHK_Y402.CheckedChanged,
                                                                             CHK_Y403.CheckedChanged,
                                                                             CHK_Y509.CheckedChanged,
                                                                             CHK_Y404.CheckedChanged,
                                                                             CHK_Y405.CheckedChanged,
                                                                             CHK_Y406.CheckedChanged,
                                                                             CHK_Y407.CheckedChanged,
                                                                             CHK_Y408.CheckedChanged,
                                                                             CHK_Y409.CheckedChanged,
                                                                             CHK_Y410.CheckedChanged,
                                                                             CHK_Y411.CheckedChanged,
                                                                             CHK_Y412.CheckedChanged,
                                                                             CHK_Y413.CheckedChanged,
                                                                             CHK_Y414.CheckedChanged,
                                                                             CHK_Y415.CheckedChanged,
                                                                             CHK_Y416.CheckedChanged,
                                                                             CHK_Y501.CheckedChanged,
                                                                             CHK_Y502.CheckedChanged,
                                                                             CHK_Y505.CheckedChanged,
                                                                             CHK_Y506.CheckedChanged,
                                                                             CHK_Y507.CheckedChanged,
                                                                             CHK_Y508.CheckedChanged,
                                                                             CHK_Y510.CheckedChanged,
                                                                             CHK_Y511.CheckedChanged,
                                                                             CHK_Y512.CheckedChanged,
                                                                             CHK_Y513.CheckedChanged,
                                                                             CHK_Y514.CheckedChanged,
                                                                             CHK_Y515.CheckedChanged,
                                                                             CHK_Y503.CheckedChanged,
                                                                             CHK_Y504.CheckedChanged,
                                                                             CHK_Y516.CheckedChanged
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Switches between single-insurer and multi-insurer mode. When ticked, HCD is cleared and the
    ''' multi-insurer text is shown; when unticked, the padded code is restored and the name is
    ''' looked up again with the same condition as in Page_Load.
    ''' </summary>
    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged
        複数保険者.Enabled = IIf(複保.Checked = True, True, False)
        複数保険者.ForeColor = IIf(複保.Checked = True, Drawing.Color.Green, Drawing.Color.Gray)
        If 複保.Checked = True Then
            複数保険者.Enabled = True
            複数保険者.ForeColor = Drawing.Color.Green
            HCD.Text = ""
            HNM.Text = "複数保険者処理"
        Else
            複数保険者.Enabled = False
            複数保険者.ForeColor = Drawing.Color.Gray
            ' For example, insurer 12 becomes "012", and for prefecture 7 the lookup condition
            ' reads TCD = 7 AND HCD = 012.
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & Me.HCD.Text, "")
        End If
    End Sub

    ''' <summary>
    ''' Opens pName in a new browser window of 900 by 750 through a startup script registered with
    ''' an empty key.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), "", "window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub

    ''' <summary>
    ''' Records the ID, Text and tick of every listed checkbox, plus 複保 when the multi-insurer
    ''' controls exist, and stores the list in Session("CheckBoxStatus").
    ''' </summary>
    Private Sub SaveCheckBoxStatus()
        CheckBoxStatusTbl.Clear()

        '一覧のチェックボックスの状態を保存する
        For Each _itm As ControlTargetTableInfo In DeleteTableInfoTbl
            Dim chk As CheckBox = CType(Me.Page.FindControl(_itm._Id), CheckBox)

            ' chk.ID is stored, so it must equal the _Id used to find the control for
            ' LoadCheckBoxStatus to resolve it later.
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(chk.ID, chk.Text, chk.Checked))
        Next

        '複保のCheckBoxを保存する
        If gken.Equals("1") Then
            ' 複保 is saved only in multi-insurer mode, which is also the only mode in which
            ' Page_Load restores the ticks.
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(複保.ID, 複保.Text, 複保.Checked))
        End If

        '状態をSessionに保存
        Session("CheckBoxStatus") = CheckBoxStatusTbl
    End Sub

    ''' <summary>
    ''' Acts only when a saved list exists. Each entry's _Id is resolved with FindControl and only
    ''' Checked is restored, so the enabled state and colour still come from Prs_ボタンCtrl.
    ''' </summary>
    Private Sub LoadCheckBoxStatus()
        'Sessionの状態をコントロールに反映する
        If Session("CheckBoxStatus") IsNot Nothing Then
            CheckBoxStatusTbl.Clear()
            ' Clear empties the page's own list, which is then replaced by a reference to the
            ' Session list.
            CheckBoxStatusTbl = DirectCast(Session("CheckBoxStatus"), List(Of CheckBoxStatusInfo))

            For Each _itm As CheckBoxStatusInfo In CheckBoxStatusTbl
                Dim chk As CheckBox = CType(Me.Page.FindControl(_itm._Id), CheckBox)

                chk.Checked = _itm._Checked
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows pMsg1 and pMsg2 on two lines of a browser alert. Line breaks and both kinds of quote
    ''' are removed from pMsg2 so it cannot end the JavaScript string early; pMsg1 is inserted
    ''' unchanged.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        Dim strScript As String

        '-- ' -- \r\n 除き
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")

        strScript = "alert('" & pMsg1 & "\n" & pMsg2 & "');"
        ' pMsg1 is also the script key, and RegisterStartupScript keeps only the first script for
        ' a given type and key. Two messages with the same title in one request therefore show
        ' only the first, while different titles, such as 変更決定データ削除 and 調交 変更決定, both appear.
        ScriptManager.RegisterStartupScript(Me, Me.[GetType](), pMsg1, strScript, True)
    End Sub

    ''' <summary>
    ''' Connects the page's db and sets ConFlg. A failure is rethrown with the method name prefixed
    ''' to the message and the original exception as the inner exception.
    ''' </summary>
    Private Function DbOpen() As Boolean
        Dim blnRet As Boolean = False
        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            ConFlg = True
            blnRet = True
        Catch ex As Exception
            Throw New Exception(String.Format("{0} {1}", MethodBase.GetCurrentMethod.Name, ex.Message), ex)
        End Try
        Return blnRet
    End Function

    ''' <summary>
    ''' Disconnects and disposes the page's db and clears ConFlg. Failures are rethrown in the same
    ''' way as in DbOpen.
    ''' </summary>
    Private Function DbClose() As Boolean

        Dim blnRet As Boolean = False
        Try
            db.Disconnect()
            db.Dispose()

            ConFlg = False
            blnRet = True
        Catch ex As Exception
            Throw New Exception(String.Format("{0} {1}", MethodBase.GetCurrentMethod.Name, ex.Message), ex)
        End Try
        Return blnRet

    End Function

    ''' <summary>
    ''' Deletes one table's rows for gNENDO, once per insurer taken from 保険者マスタ: the single insurer
    ''' gHCD when gSEL is 0, otherwise every SEL = 1 insurer, always limited to HCD between gSHCD
    ''' and gEHCD. It runs on the page db inside the caller's transaction and returns True when all
    ''' deletes ran; errors are logged and rethrown so the caller can roll back.
    ''' </summary>
    Private Function KBN削(ByVal gTBL As String, _
                         ByVal gKbn As Integer, _
                         ByVal gNENDO As Date, _
                         ByVal gTCD As Integer, _
                         ByVal gHCD As Integer, _
                         ByVal gSEL As Integer, _
                         ByVal gSHCD As Integer, _
                         ByVal gEHCD As Integer) As Boolean

        Dim rdr As OdbcDataReader = Nothing
        Dim blnRet As Boolean = False
        Dim strSQL1 As New StringBuilder
        Dim strSQL2 As New StringBuilder

        '- - - - - - -
        '指定された保険者で有効（処理済み）の一覧
        strSQL1.Append("Select TCD, HCD From 保険者マスタ")
        ' The insurer list is always limited to the caller's prefecture.
        strSQL1.Append(String.Format(" Where TCD = {0}", gTCD))
        '単一・複数区分・・・保険者コード,選択区分,
        If gSEL = 0 Then
            strSQL1.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            strSQL1.Append(" And SEL = 1")
        End If
        ' The range applies in single mode too, so a gHCD outside gSHCD to gEHCD selects no row
        ' and nothing is deleted. With the range 1 to 887, for example, insurer 900 would be
        ' skipped.
        strSQL1.Append(String.Format(" And HCD Between {0} And {1}", gSHCD, gEHCD))
        strSQL1.Append(" Order By HCD")
        strSQL1.Append(";")

        Try

            rdr = db.ExecuteSql2(strSQL1.ToString(), -1)
            ' The insurer reader stays open while each DELETE runs, one statement per insurer row;
            ' three SEL = 1 insurers give three DELETEs on gTBL.
            Do Until rdr.Read = False
                strSQL2.Clear()
                strSQL2.Append(String.Format("Delete From {0}", gTBL))
                ' 年度 is matched with gNENDO as formatted by String.Format's default. TCD and HCD
                ' come from the insurer row, not from the parameters.
                strSQL2.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}",
                                            gNENDO, rdr("TCD"), rdr("HCD")))

                ' A positive gKbn limits the delete to that DIV; 0 deletes all divisions.
                If gKbn > 0 Then
                    'シーケンス指定有
                    strSQL2.Append(String.Format(" And DIV = {0}", gKbn.ToString))
                End If
                strSQL2.Append(";")

                ' The reader returned for the DELETE is disposed at once, since the statement
                ' returns no rows to read.
                db.ExecuteSql2(strSQL2.ToString(), -1).Dispose()
            Loop
            rdr.Dispose()
            blnRet = True

        Catch ex As Exception
            LogWrite("変決削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        Finally
        End Try
        Return blnRet

    End Function

    ''' <summary>
    ''' Reports whether pTable has rows matching pCond. With pKbn 1 the answer is True when rows
    ''' exist; with any other pKbn it is True when none exist. pData only names the selected
    ''' columns, and errors are logged and rethrown with the method name.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, Optional ByVal pCond As String = "") As Boolean
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim strSQL As String = ""
        Dim rdr As OdbcDataReader
        Dim bln As Boolean = False

        '有り無しチェックは、カーソルを使用せず存在チェックのみ

        strSQL = "SELECT " & pData & " FROM " & pTable
        ' An empty pCond gives no WHERE clause, so the whole table is tested.
        If pCond <> "" Then
            strSQL = strSQL & " WHERE " & pCond
        End If
        strSQL = strSQL & ";"

        Try
            rdr = db.ExecuteSql2(strSQL, -1)
            If rdr.HasRows Then
                If pKbn = 1 Then    '有り判定
                    bln = True
                Else                '無し判定
                    bln = False
                End If
            Else
                If pKbn = 1 Then    '有り判定
                    bln = False
                Else                '無し判定
                    bln = True
                End If
            End If
            rdr.Dispose()
            Return bln
        Catch ex As Exception
            LogWrite("変決削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw New Exception(String.Format("{0} {1}", strMethodName, ex.Message), ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Adds KAZU years, months or days to pDate according to pYM "Y", "M" or "D"; any other pYM
    ''' returns the date unchanged. An 8-character pDate is read as yyyyMMdd and split 4/2/2 with
    ''' slashes before parsing, while other lengths go to DateTime.Parse as given.
    ''' </summary>
    Public Function HidukeWA(ByVal pDate As String, ByVal KAZU As String, ByVal pYM As String) As Date
        Dim strRet As String = pDate
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Try
            ' An empty pDate is passed straight to CDate, and the resulting error is caught below,
            ' logged and rethrown with the method name.
            If pDate = "" Then
                Return CDate(strRet)
            End If

            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If

            Dim wDate As DateTime = DateTime.Parse(pDate)
            If pYM = "Y" Then
                ' CInt fails for non-numeric KAZU, which also ends up in the Catch.
                wDate = wDate.AddYears(CInt(KAZU))
            End If
            If pYM = "M" Then
                wDate = wDate.AddMonths(CInt(KAZU))
            End If
            If pYM = "D" Then
                wDate = wDate.AddDays(CInt(KAZU))
            End If

            ' The result goes through ToString and CDate, so the time of day is kept, and the text
            ' form follows the current culture.
            strRet = wDate.ToString()

            Return CDate(strRet)

        Catch ex As Exception
            LogWrite("変決削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw New Exception(String.Format("{0} {1}", strMethodName, ex.Message), ex)
        Finally
        End Try

    End Function


    ''' <summary>
    ''' Rebuilds the 調状況Ｆ progress rows of division gDiv for gNENDO after a deletion. For each
    ''' selected insurer that has a row, 選択Ｆ, 前処理Ｆ, 画面Ｆ, 更新Ｆ, ﾁｪｯｸ未Ｆ and 集計Ｆ are written back
    ''' unchanged. ﾁｪｯｸＦ, 印刷Ｆ, ﾌﾛｯﾋﾟｨＦ and 完了Ｆ are kept only when ValidateTotalCount returns True
    ''' and are set to 0 otherwise, and the check, print and report dates and times are always set
    ''' to Null. Insurers without a row are skipped; no row is inserted.
    ''' </summary>
    Private Function UpdateCyouJyoukyou(ByVal gDiv As String, _
                        ByVal gNENDO As Date, _
                        ByVal gTCD As Integer, _
                        ByVal gHCD As Integer, _
                        ByVal gFLG As Integer, _
                        ByVal gSEL As Integer, _
                        ByVal gSHCD As Integer, _
                        ByVal gEHCD As Integer) As Boolean

        Dim rdrHoken As OdbcDataReader = Nothing
        Dim rdr As OdbcDataReader = Nothing
        Dim blnRet As Boolean = False
        Dim strSQL1 As New StringBuilder
        Dim strSQL2 As New StringBuilder
        Dim strSQL3 As New StringBuilder
        Dim sSQL As String = String.Empty
        Dim dCnt As Integer = 0
        Dim dCnt2 As Integer = 0

        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' Reads its own copy of Session("Param"). When gken is "1", the 調状県Ｆ reset in KBKCL runs
        ' first and outside the Try below; KBKCL either returns True or throws, and a throw
        ' propagates to UpdateUmuTable's Catch.
        Dim pm As ClsCommon.Param_Struct = CType(Session("Param"), ClsCommon.Param_Struct)
        If pm.gken = "1" Then
            If KBKCL(gTCD, gNENDO) = False Then
                Return False
            End If
        End If

        '- - - - - - -
        '指定された保険者のリストを取得する
        strSQL1.Append("Select TCD, HCD From 保険者マスタ")
        strSQL1.Append(String.Format(" Where TCD = {0}", gTCD))
        '単一・複数区分・・・,保険者コード,選択区分,
        If gSEL = 0 Then
            strSQL1.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            strSQL1.Append(" And SEL = 1")
        End If
        ' The insurer selection is the same as in KBN削. UpdateUmuTable passes the range 1 to 299,
        ' so insurers from 300 up are not touched here even though their form data was deleted.
        strSQL1.Append(String.Format(" And HCD Between {0} And {1}", gSHCD, gEHCD))
        strSQL1.Append(" Order By HCD")
        strSQL1.Append(";")

        Try

            rdrHoken = db.ExecuteSql2(strSQL1.ToString(), -1)

            '- - - - - - -
            'リストされた保険者の選択区分・一覧などの情報を取得する
            Do Until rdrHoken.Read = False
                ' dCnt counts the insurers visited and dCnt2 counts those with a 調状況Ｆ row.
                dCnt = dCnt + 1

                strSQL2.Clear()
                strSQL2.Append("Select * From 調状況Ｆ")
                strSQL2.Append(String.Format(" Where NENDO = '{0}' And TCD = {1}",
                                             gNENDO, rdrHoken("TCD")))
                strSQL2.Append(String.Format(" And HCD = '{0}'", rdrHoken("HCD")))
                strSQL2.Append(String.Format(" And DIV = '{0}'", gDiv))
                strSQL2.Append(";")
                rdr = db.ExecuteSql2(strSQL2.ToString(), -1)
                ' Only the first matching row is read, and its own key values are reused in the
                ' UPDATE's WHERE clause.
                If rdr.HasRows = True Then
                    rdr.Read()
                    '一覧再構築
                    dCnt2 = dCnt2 + 1
                    ' Evaluated per insurer from the row's NENDO, TCD and HCD. True keeps the
                    ' later progress flags.
                    Dim blnTotalEqual As Boolean = ValidateTotalCount(rdr("NENDO"), rdr("TCD"), rdr("HCD"))

                    strSQL3.Clear()
                    strSQL3.Append("Update 調状況Ｆ SET")
                    ' These flags are copied from the row into the UPDATE, so they keep their
                    ' current values.
                    strSQL3.Append(String.Format(" 選択Ｆ = {0}, 前処理Ｆ = {1}, 画面Ｆ={2}, 更新Ｆ = {3}", _
                                                 rdr("選択Ｆ"), rdr("前処理Ｆ"), rdr("画面Ｆ"), rdr("更新Ｆ")))
                    If blnTotalEqual Then
                        strSQL3.Append(String.Format(", ﾁｪｯｸＦ = {0}, 印刷Ｆ = {1}, ﾌﾛｯﾋﾟｨＦ = {2}, 完了Ｆ = {3}", _
                                                     rdr("ﾁｪｯｸＦ"), rdr("印刷Ｆ"), rdr("ﾌﾛｯﾋﾟｨＦ"), rdr("完了Ｆ")))
                    Else
                        ' For example, a row with 完了Ｆ = 1 whose totals no longer match ends up
                        ' with 完了Ｆ = 0 and Null check and print dates.
                        strSQL3.Append(String.Format(", ﾁｪｯｸＦ = {0}, 印刷Ｆ = {1}, ﾌﾛｯﾋﾟｨＦ = {2}, 完了Ｆ = {3}", _
                                                     0, 0, 0, 0))
                    End If
                    strSQL3.Append(String.Format(", ﾁｪｯｸ未Ｆ = {0}, 集計Ｆ = {1}", _
                                                 rdr("ﾁｪｯｸ未Ｆ"), rdr("集計Ｆ")))
                    ' These date and time columns are cleared whether or not the flags were kept.
                    strSQL3.Append(", ﾁｪｯｸ日付 = Null, ﾁｪｯｸ時間 = Null, 印刷日付 = Null, 印刷時間 = Null")
                    strSQL3.Append(", 報告日付 = Null, 報告時間 = Null")
                    strSQL3.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And DIV = '{3}'",
                                                 rdr("NENDO"), rdr("TCD"), rdr("HCD"), rdr("DIV")))
                    strSQL3.Append(";")

                    ' When the flags are reset, the same batch also deletes the year's 調log情報
                    ' entries whose 業務 is 変更決定 and whose 動作内容 is '県への報告（成功）'. The two statements
                    ' go in one ExecuteSql call separated by semicolons, and the log delete has no
                    ' prefecture or insurer filter.
                    If blnTotalEqual = False Then
                        'ENDがリセットされた場合には、CyouLog_Putの内容を削除する
                        strSQL3.Append("Delete From 調log情報 Where NENDO1 ='" & gNENDO & "' And 業務 = '変更決定' And 動作内容 = '県への報告（成功）';")
                    End If

                    db.ExecuteSql(strSQL3.ToString(), -1)
                End If
                rdr.Dispose()
            Loop
            rdrHoken.Dispose()

            ' sSQL is still empty at this point, so the result is True whenever the loop finishes
            ' without an exception.
            If String.IsNullOrEmpty(sSQL) Then
                blnRet = True
            Else
                cm.LogWrite(String.Format("{0} {1}", strMethodName, sSQL))
            End If

        Catch ex As Exception
            LogWrite("変決削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            ' Exceptions are logged here and rethrown to UpdateUmuTable, which logs them again and
            ' returns False.
            Throw ex
        Finally
        End Try

        Return blnRet

    End Function

    ''' <summary>
    ''' Resets the 調状県Ｆ row with DIV 'O' for gNENDO, for each 保険者マスタ row with the given TCD and HCD
    ''' 0. It sets 保険者Ｆ, ﾁｪｯｸＦ, 集計Ｆ, 印刷Ｆ, ﾌﾛｯﾋﾟｨＦ and 完了Ｆ to 0 and the check and print dates and
    ''' times to Null. If the UPDATE returns 0, the same values are inserted as a new row; the
    ''' function returns True or rethrows.
    ''' </summary>
    Private Function KBKCL(ByVal gTCD As Integer, _
                           ByVal gNENDO As Date) As Boolean

        Dim sSQL As String = ""
        Dim rdr As OdbcDataReader = Nothing
        Dim cm As New ClsCommon()
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Try
            'サーバ作成用
            sSQL = ""
            sSQL = sSQL & " SELECT * FROM 保険者マスタ"
            sSQL = sSQL & "  WHERE TCD=" & gTCD & " AND HCD=0"

            rdr = db.ExecuteSql2(sSQL, -1)

            ' When there is no HCD 0 row, nothing is updated or inserted and the function still
            ' returns True.
            If rdr.HasRows = True Then
                Do Until rdr.Read = False

                    sSQL = ""
                    sSQL = sSQL & "UPDATE 調状県Ｆ"
                    sSQL = sSQL & "   SET 保険者Ｆ = 0"
                    sSQL = sSQL & "      ,ﾁｪｯｸＦ   = 0"
                    sSQL = sSQL & "      ,集計Ｆ   = 0"
                    sSQL = sSQL & "      ,印刷Ｆ   = 0"
                    sSQL = sSQL & "      ,ﾌﾛｯﾋﾟｨＦ = 0"
                    sSQL = sSQL & "      ,完了Ｆ   = 0"
                    sSQL = sSQL & "      ,ﾁｪｯｸ日付 = Null"
                    sSQL = sSQL & "      ,ﾁｪｯｸ時間 = Null"
                    sSQL = sSQL & "      ,印刷日付 = Null"
                    sSQL = sSQL & "      ,印刷時間 = Null"

                    ' The NENDO literal uses VB's default Date-to-string conversion, the same way
                    ' as the other statements on this page.
                    sSQL = sSQL & " WHERE NENDO = '" & gNENDO & "'"
                    sSQL = sSQL & "   AND TCD  = " & rdr("TCD")
                    sSQL = sSQL & "   AND HCD  = " & rdr("HCD")
                    sSQL = sSQL & "   AND DIV  = 'O'"

                    ' A return of 0 from ExecuteSql5 selects the INSERT branch, which gives an
                    ' update-or-insert on NENDO, TCD, HCD and DIV.
                    If db.ExecuteSql5(sSQL, -1) = 0 Then

                        sSQL = ""
                        sSQL = sSQL & "INSERT INTO 調状県Ｆ"
                        sSQL = sSQL & "  ("
                        sSQL = sSQL & "   NENDO"
                        sSQL = sSQL & "  ,TCD"
                        sSQL = sSQL & "  ,HCD"
                        sSQL = sSQL & "  ,DIV"
                        sSQL = sSQL & "  ,保険者Ｆ"
                        sSQL = sSQL & "  ,ﾁｪｯｸＦ"
                        sSQL = sSQL & "  ,集計Ｆ"
                        sSQL = sSQL & "  ,印刷Ｆ"
                        sSQL = sSQL & "  ,ﾌﾛｯﾋﾟｨＦ"
                        sSQL = sSQL & "  ,完了Ｆ"
                        sSQL = sSQL & "  ,ﾁｪｯｸ日付"
                        sSQL = sSQL & "  ,ﾁｪｯｸ時間"
                        sSQL = sSQL & "  ,印刷日付"
                        sSQL = sSQL & "  ,印刷時間"
                        sSQL = sSQL & ") Values  ("
                        sSQL = sSQL & "'" & gNENDO & "'"
                        sSQL = sSQL & "," & rdr("TCD")
                        sSQL = sSQL & "," & rdr("HCD")
                        sSQL = sSQL & ",'" & "O" & "'"
                        sSQL = sSQL & "," & 0
                        sSQL = sSQL & "," & 0
                        sSQL = sSQL & "," & 0
                        sSQL = sSQL & "," & 0
                        sSQL = sSQL & "," & 0
                        sSQL = sSQL & "," & 0
                        sSQL = sSQL & "," & "Null"
                        sSQL = sSQL & "," & "Null"
                        sSQL = sSQL & "," & "Null"
                        sSQL = sSQL & "," & "Null"
                        sSQL = sSQL & ")"

                        db.ExecuteSql5(sSQL, -1)

                    End If

                Loop
            End If
            rdr.Dispose()

        Catch ex As Exception
            LogWrite("変決削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        Finally
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Runs after the delete transaction has been committed. It calls ClsHeAn.変AN更新 over insurers 1
    ''' to 887 (its failure alert names 決定有無表), adds 特AN更新 and 連AN更新 for years before the cutoff,
    ''' and then rebuilds 調状況Ｆ for insurers 1 to 299. Each ClsHeAn failure shows its own alert and
    ''' returns False at once, and a caught exception is logged and leaves the result False.
    ''' </summary>
    Private Function UpdateUmuTable(ByVal gNENDO As Date, _
                              ByVal gTCD As Integer, _
                              ByVal gHCD As Integer, _
                              ByVal g選択 As Integer) As Boolean

        Dim secondMsg As String = String.Empty
        ' ClsHeAn is given the page's db, so its updates share the connection opened in
        ' 削除実行_Click. They run after the commit and outside the transaction.
        Dim wHeAn As New ClsHeAn(db, gNENDO)
        Dim g複票 As Integer = 0

        ' g複票 is read again from 複保 for the 調状況Ｆ step, while g選択 from the caller feeds the ClsHeAn
        ' calls. Both come from the same checkbox within one request.
        If 複保.Checked = True Then g複票 = 1

        UpdateUmuTable = False

        Try
            If wHeAn.変AN更新(gNENDO, gTCD, gHCD, g選択, StHcd全, EdHcd全) = False Then
                JMsgBox("変更決定データ削除", "決定有無表の更新に失敗しました。")
                Return False
            End If
            ' The older-year branch adds the 特々 and 連動 updates, matching the three-table
            ' comparison in ValidateTotalCount.
            If gNENDO < "2018/01/01" Then
                If wHeAn.特AN更新(gNENDO, gTCD, gHCD, g選択, StHcd全, EdHcd全) = False Then
                    JMsgBox("変更決定データ削除", "特々有無表の更新に失敗しました。")
                    Return False
                End If
                If wHeAn.連AN更新(gNENDO, gTCD, gHCD, g選択, StHcd全, EdHcd全) = False Then
                    JMsgBox("変更決定データ削除", "連動有無表の更新に失敗しました。")
                    Return False
                End If
            End If

            ' Division "O" is rebuilt, the same division that 状況有無_Click deletes from 調状況Ｆ.
            If UpdateCyouJyoukyou("O", gNENDO, gTCD, gHCD, 0, g複票, StHcd市, EdHcd市) = False Then
                secondMsg = "調状況Ｆテーブルは更新されませんでした。"
            End If
            ' Only an empty secondMsg sets the function's return value to True; every other path
            ' leaves it False.
            If String.IsNullOrEmpty(secondMsg) Then
                UpdateUmuTable = True
            Else
                cm.LogWrite(String.Format("{0} {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, secondMsg))

            End If

        Catch ex As Exception
            LogWrite("変決削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 都道府県に報告結果を反映させるべきか判定する
    ''' </summary>
    ''' <param name="gNENDO">年度</param>
    ''' <param name="gTCD">都道府県</param>
    ''' <param name="gHCD">保険者</param>
    ''' <returns>TRUE:反映 / FALSE:反映せず</returns>
    ''' <remarks>
    ''' 様式の選択内容は、都道府県チェックがクリアされる時だけ伝達される。
    ''' 従ってENDフラグがON ＆ 都道府県チェックフラグがON ＆（選択されている様式の数 = 更新された様式の数）
    ''' であれば都道府県に対して、有りの内容を反映させるべきである。
    ''' </remarks>
    Private Function ValidateTotalCount(ByVal gNENDO As Date, _
                                        ByVal gTCD As Integer, _
                                        ByVal gHCD As Integer) As Boolean
        ' Compares TOTAL in 決定有無表 with 様式合計 in 変様式選択表 for the same year, prefecture and insurer;
        ' from the cutoff year on, equality alone gives True. For earlier years the totals of
        ' 特々有無表/特様式選択表 and 連動有無表/連様式選択表 are added in, and the sums must match: 2+1+1 against 2+1+1
        ' gives True, but 2+1+0 against 2+1+1 gives False. Any missing record sets ErrWork, which
        ' is logged and forces False.
        Dim sSQL As String = String.Empty
        Dim bSQL As String = String.Empty
        Dim rdr As OdbcDataReader = Nothing
        Dim rBr As OdbcDataReader = Nothing
        Dim strMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim ErrWork As String = String.Empty
        '決定有無表
        Dim dTatTotal As Integer = 0
        Dim dTatTotal2 As Integer = 0

        ValidateTotalCount = False

        Try

            sSQL = String.Format("SELECT * FROM 決定有無表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
            bSQL = String.Format("SELECT * FROM 変様式選択表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)

            ' rBr is queried only after 決定有無表 has a row, so when the first record is missing
            ' 変様式選択表 is never read.
            rdr = db.ExecuteSql2(sSQL, -1)
            If rdr.HasRows = True Then
                rdr.Read()
                rBr = db.ExecuteSql2(bSQL, -1)
                If rBr.HasRows = True Then
                    rBr.Read()
                    dTatTotal = rdr("TOTAL")
                    dTatTotal2 = rBr("様式合計")
                    '有の場合のみ判定を行う
                    If rdr("TOTAL") = rBr("様式合計") And gNENDO >= "2018/01/01" Then
                        ValidateTotalCount = True
                    End If
                Else
                    ErrWork = String.Format("変様式選択表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
                End If
            Else
                ErrWork = String.Format("決定有無表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
            End If
            ' dTatTotal and dTatTotal2 carry the 決定有無表 and 変様式選択表 values into the sums, or 0 when
            ' those records were missing.
            If gNENDO < "2018/01/01" Then
                '特特・別形定内モード
                sSQL = String.Format("SELECT * FROM 特々有無表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
                bSQL = String.Format("SELECT * FROM 特様式選択表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
                ' Both readers are disposed before they are reused for the next pair of queries.
                If rdr IsNot Nothing Then rdr.Dispose()
                If rBr IsNot Nothing Then rBr.Dispose()
                rdr = db.ExecuteSql2(sSQL, -1)
                If rdr.HasRows = True Then
                    rdr.Read()
                    rBr = db.ExecuteSql2(bSQL, -1)
                    If rBr.HasRows = True Then
                        rBr.Read()
                        dTatTotal = dTatTotal + rdr("TOTAL")
                        dTatTotal2 = dTatTotal2 + rBr("様式合計")
                    Else
                        ErrWork = String.Format("特様式選択表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
                    End If
                Else
                    ErrWork = String.Format("特々有無表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
                End If
                '連動定内モード
                sSQL = String.Format("SELECT * FROM 連動有無表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
                bSQL = String.Format("SELECT * FROM 連様式選択表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
                If rdr IsNot Nothing Then rdr.Dispose()
                If rBr IsNot Nothing Then rBr.Dispose()
                rdr = db.ExecuteSql2(sSQL, -1)
                If rdr.HasRows = True Then
                    rdr.Read()
                    rBr = db.ExecuteSql2(bSQL, -1)
                    If rBr.HasRows = True Then
                        rBr.Read()
                        dTatTotal = dTatTotal + rdr("TOTAL")
                        dTatTotal2 = dTatTotal2 + rBr("様式合計")

                        '連動分で全てを判定する
                        If dTatTotal = dTatTotal2 Then
                            ValidateTotalCount = True
                        End If
                    Else
                        ErrWork = String.Format("連様式選択表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
                    End If
                Else
                    ErrWork = String.Format("連動有無表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
                End If
            End If
        Catch ex As Exception
            LogWrite("変決削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        Finally
            If rdr IsNot Nothing Then rdr.Dispose()
            If rBr IsNot Nothing Then rBr.Dispose()
        End Try

        ' ErrWork is only ever set and never cleared, so one missing record anywhere forces False
        ' even if the later sums match.
        If String.IsNullOrEmpty(ErrWork) = False Then
            cm.LogWrite(String.Format("{0} {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ErrWork))
            ValidateTotalCount = False
        End If

        Return ValidateTotalCount
    End Function

    ''' <summary>
    ''' セキュリティログに書き込む
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        ' Builds one line with the client address, browser name and version, session ID, user,
        ' class and function name, and the exception's Source and Message, and passes it to
        ' cm.LogWrite.
        Dim USERIP As String = HttpContext.Current.Request.UserHostAddress
        Dim BROWSER As String = Request.Browser.Browser + Request.Browser.Version
        Dim SSID As String = String.Empty
        Dim USER As String = guserid
        Dim PATH As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        ' Falls back to Session("USERID") only when guserid is exactly the empty string. A Nothing
        ' guserid does not equal String.Empty and is written as it is.
        If String.Empty.Equals(USER) AndAlso Not (Session("USERID") Is Nothing) Then
            USER = Session("USERID")
        End If

        If Not (Session Is Nothing) Then
            SSID = Session.SessionID
        End If

        cm.LogWrite(String.Format(PATH, USERIP, BROWSER, SSID, USER, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub
    ''' <summary>
    ''' Returns 1, which makes Prs_ボタンCtrl hide the delete and clear buttons, or 0. It uses its own
    ''' connection from ConnectKyo and reads the first KLSYSLOCK row with CHHEN = 1 for this
    ''' prefecture and the user's insurer. The result is 1 when CHHEN_YM with "/01/01" appended
    ''' forms a valid date not earlier than gﾈﾝﾄﾞ; a Null or unparsable value gives 0, and any
    ''' exception gives 1.
    ''' </summary>
    Protected Function SysLock_Get() As Integer

        Dim db As New OdbcDbIf
        Dim rdr As OdbcDataReader = Nothing
        Dim strSQL As String = ""
        Dim wYM As String = ""

        SysLock_Get = 0

        Try

            db.ConnectKyo("klkyo", "kokuho", "kokuho", -1)

            strSQL = ""
            strSQL = strSQL & " select"
            strSQL = strSQL & " CHHEN_YM"
            strSQL = strSQL & " from KLSYSLOCK"
            strSQL = strSQL & " where CHHEN = 1"
            strSQL = strSQL & "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' The user ID is embedded with its single quotes doubled, and the subquery takes the
            ' insurer from KLUSER.
            strSQL = strSQL & "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            strSQL = strSQL & ";"
            rdr = db.ExecuteSql2(strSQL, -1)
            ' When no lock row exists the result is 0, so the buttons stay visible.
            If rdr.HasRows = True Then
                rdr.Read()
                If IsDBNull(rdr("CHHEN_YM")) = False Then
                    ' A CHHEN_YM holding a four-digit year Y becomes Y/01/01, which IsDate then
                    ' checks before the comparison.
                    wYM = rdr("CHHEN_YM") & "/01/01"
                Else
                    wYM = ""
                End If
                If IsDate(wYM) = False Then
                    SysLock_Get = 0
                Else
                    ' The comparison is inclusive, so a lock date equal to gﾈﾝﾄﾞ also returns 1.
                    If DateTime.Parse(wYM) >= gﾈﾝﾄﾞ Then
                        SysLock_Get = 1
                    Else
                        SysLock_Get = 0
                    End If
                End If

            Else
                SysLock_Get = 0
            End If

        Catch ex As Exception
            ' A failed lookup returns 1, so the delete and clear buttons are hidden rather than
            ' shown.
            SysLock_Get = 1
        Finally
            If rdr IsNot Nothing Then rdr.Dispose()
            db.Dispose()
            db.Disconnect()
        End Try

    End Function
End Class
