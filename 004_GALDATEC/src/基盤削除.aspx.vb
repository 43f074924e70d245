' Deletes the selected 様式 tables for one insurer, or for every insurer marked SEL = 1 in 保険者マスタ,
' within the session's prefecture and year, then rebuilds the presence flags in 基盤有無表 and the
' progress flags in 調状況Ｆ. Page_Load restores the session parameters and builds or reloads the
' checkbox-to-table map kept in Session("UpdateTableInfoTbl"), and Prs_ボタンCtrl resets button state
' on every request. 削除実行_Click runs the deletes through KBN削 in one transaction, then calls
' UpdateKibanUmu before UpdateCyouJyoukyou, because the latter compares the freshly recomputed
' TOTAL against 基様式選択表. Checkbox choices survive the round trip to 複数選択.aspx through
' Session("CheckBoxStatus"), and 状況有無_Click clears progress rows on its own connection.
Imports System.Reflection
Imports System.Text
Imports System.Data.Odbc
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class 基盤削除
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are refilled from Session("Param") by Page_Load on every request, because a new
    ''' page instance is created for each postback; any handler that reads them depends on Page_Load
    ''' having run first.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' gﾈﾝﾄﾞ is the year key written into every 年度/NENDO condition below, and SysLock_Get compares
    ''' it against the lock date.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gklpara As String = ""
    Dim gken As String = ""
    Dim ggap As String = ""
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

    Dim gchkkey As String
    Dim gupdchk(8) As String

    ''' <summary>
    ''' db is the connection shared by the delete transaction and by KBN削, UpdateKibanUmu,
    ''' UpdateCyouJyoukyou, KBKCL, Exist and ValidateTotalCount, so those helpers must run between
    ''' DbOpen and DbClose. 状況有無_Click and SysLock_Get open their own local connections instead.
    ''' </summary>
    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct
    Dim db As OdbcDbIf = New OdbcDbIf

    ''' <summary>
    ''' DbOpen sets this and DbClose clears it; the Finally in 削除実行_Click closes only when it is
    ''' True, so a connect that failed is not closed.
    ''' </summary>
    Private ConFlg As Boolean = False

    ''' <summary>
    ''' Insurer-code bounds passed to KBN削 and UpdateCyouJyoukyou as HCD limits: 全 covers 1–887, 市
    ''' covers 1–299, and 組 covers 300–887.
    ''' </summary>
    Const StHcd全 = 1
    Const EdHcd全 = 887

    Const StHcd市 = 1
    Const EdHcd市 = 299

    Const StHcd組 = 300
    Const EdHcd組 = 887

    ''' <summary>
    ''' 様式テーブル名称と削除ボタンのテーブル
    ''' </summary>
    Private Structure ControlTargetTableInfo
        ''' <summary>
        ''' _Id must equal the ID of a CheckBox on the page. Every loop casts Page.FindControl(_Id)
        ''' without a null check, so an entry with no matching control makes those loops throw.
        ''' </summary>
        Public _Id As String
        Public _YoshikiName As String
        ''' <summary>
        ''' Tables deleted, in list order, for every target insurer when the checkbox is ticked.
        ''' </summary>
        Public _TableNames As List(Of String)

        Public Sub New(ByVal Id As String,
                       ByVal YoshikiName As String,
                       ByVal TableNames As List(Of String))
            Me._Id = Id
            Me._YoshikiName = YoshikiName
            Me._TableNames = TableNames
        End Sub
    End Structure

    ''' <summary>
    ''' Built once per session in Page_Load and reused on later requests, so edits to the entries
    ''' take effect only after Session("UpdateTableInfoTbl") is removed, which 終了_Click does.
    ''' </summary>
    Private DeleteTableInfoTbl As New List(Of ControlTargetTableInfo)


    ''' <summary>
    ''' Pairs a 様式 table with the number nn of the FLGnn column in 基盤有無表 that UpdateKibanUmu sets to
    ''' 1 when the table still holds rows for an insurer.
    ''' </summary>
    Private Structure DefSettingFlag
        Public _TargetTable As String
        Public _FlgNo As Integer

        Public Sub New(ByVal TargetTable As String,
                       ByVal FlagNo As Integer)
            Me._TargetTable = TargetTable
            Me._FlgNo = FlagNo
        End Sub
    End Structure


    ''' <summary>
    ''' One saved checkbox state; restoring uses only _Id and _Checked, so _Text is carried but
    ''' never applied.
    ''' </summary>
    Private Structure CheckBoxStatusInfo
        Public _Id As String
        Public _Text As String
        Public _Checked As Boolean

        Public Sub New(ByVal Id As String,
                       ByVal Text As String,
                       ByVal Checked As Boolean)
            Me._Id = Id
            Me._Text = Text
            Me._Checked = Checked
        End Sub
    End Structure

    ''' <summary>
    ''' Filled by SaveCheckBoxStatus and replaced by LoadCheckBoxStatus with the list stored in the
    ''' session.
    ''' </summary>
    Private CheckBoxStatusTbl As New List(Of CheckBoxStatusInfo)

    Const cSystemTypeValue_shicyouson As String = "0"
    Const cSystemTypeValue_todoufuken As String = "1"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '初期処理
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If

        gklpara = pm.gklpara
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
        gmenu1 = pm.gmenu1
        gmenu2 = pm.gmenu2
        gmenu3 = pm.gmenu3
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' The map is created only when the session lacks it; postbacks and returns from 複数選択.aspx
        ' reuse the stored list. It holds 33 entries, one per checkbox, and every _Id is
        ' different.
        If Session("UpdateTableInfoTbl") Is Nothing Then
            DeleteTableInfoTbl.Clear()

            ' Example: ticking Y0211F deletes from 様式21HF12, then 様式21HF13, then 様式21HF1. The "N"
            ' entries further down map the 続き checkboxes to their own N-suffixed tables.
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0211F", "様式第2-1号附表(その1)", New List(Of String) From {"様式21HF12", "様式21HF13", "様式21HF1"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0212F", "様式第2-1号附表(その2)", New List(Of String) From {"様式21HF2"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0213F", "様式第2-1号附表(その3)", New List(Of String) From {"様式21HF3", "様式21HF32"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0214F", "様式第2-1号附表(その4)", New List(Of String) From {"様式21HF4", "様式21HF42", "様式21HF43"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0221F", "様式第2-2号附表(その1)", New List(Of String) From {"様式22HF1", "様式22HF12", "様式22HF13"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0222F", "様式第2-2号附表(その2)", New List(Of String) From {"様式22HF2"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0223F", "様式第2-2号附表(その3)", New List(Of String) From {"様式22HF3", "様式22HF32"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0224F", "様式第2-2号附表(その4)", New List(Of String) From {"様式22HF4", "様式22HF42", "様式22HF43"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0231F", "様式第2-3号附表(その1)", New List(Of String) From {"様式23HF01", "様式23HF012"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0232F", "様式第2-3号附表(その2)", New List(Of String) From {"様式23HF02"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0233F", "様式第2-3号附表(その3)", New List(Of String) From {"様式23HF03"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0234F", "様式第2-3号附表(その4)", New List(Of String) From {"様式23HF04", "様式23HF042"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0241F", "様式第2-4号附表(その1)", New List(Of String) From {"様式24HF1"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0242F", "様式第2-4号附表(その2)", New List(Of String) From {"様式24HF2"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0211FN", "様式第2-1号附表(その1) 続き", New List(Of String) From {"様式21HF1N", "様式21HF12N", "様式21HF13N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0212FN", "様式第2-1号附表(その2) 続き", New List(Of String) From {"様式21HF2N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0213FN", "様式第2-1号附表(その3) 続き", New List(Of String) From {"様式21HF3N", "様式21HF32N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0214FN", "様式第2-1号附表(その4) 続き", New List(Of String) From {"様式21HF4N", "様式21HF42N", "様式21HF43N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0221FN", "様式第2-2号附表(その1) 続き", New List(Of String) From {"様式22HF1N", "様式22HF12N", "様式22HF13N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0222FN", "様式第2-2号附表(その2) 続き", New List(Of String) From {"様式22HF2N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0223FN", "様式第2-2号附表(その3) 続き", New List(Of String) From {"様式22HF3N", "様式22HF32N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0224FN", "様式第2-2号附表(その4) 続き", New List(Of String) From {"様式22HF4N", "様式22HF42N", "様式22HF43N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0231FN", "様式第2-3号附表(その1) 続き", New List(Of String) From {"様式23HF01N", "様式23HF012N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0232FN", "様式第2-3号附表(その2) 続き", New List(Of String) From {"様式23HF02N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0233FN", "様式第2-3号附表(その3) 続き", New List(Of String) From {"様式23HF03N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0234FN", "様式第2-3号附表(その4) 続き", New List(Of String) From {"様式23HF04N", "様式23HF042N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0241FN", "様式第2-4号附表(その1) 続き", New List(Of String) From {"様式24HF1N"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y02", "様式第2-1号", New List(Of String) From {"様式2H"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y022", "様式第2-2号", New List(Of String) From {"様式22H"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y023", "様式第2-3号", New List(Of String) From {"様式23H0"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y024", "様式第2-4号", New List(Of String) From {"様式24H"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y01", "様式第2", New List(Of String) From {"様式1H"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y03", "様式第7", New List(Of String) From {"様式3H"}))

            ' The same List instance is stored, so later requests get this list back from the
            ' session rather than rebuilding it.
            Session("UpdateTableInfoTbl") = DeleteTableInfoTbl
        Else
            DeleteTableInfoTbl = Session("UpdateTableInfoTbl")
        End If

        ' Display fields are filled only on the first load; on postbacks they keep their posted
        ' values.
        If IsPostBack = False Then

            NENDO.ReadOnly = True    '年度
            TCD.ReadOnly = True      '都道府県コード
            TNM.ReadOnly = True     '都道府県名
            HNM.ReadOnly = True     '保険者名

            ' When gﾈﾝﾄﾞ is exactly 2019/01/01 the label is built from the date five months later,
            ' 2019/06/01; every other year converts gﾈﾝﾄﾞ itself.
            If gﾈﾝﾄﾞ = CDate("2019/01/01") Then
                NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) + "年度"
            Else
                NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度"
            End If
            ' Codes are zero-padded for display, for example prefecture 5 shows "05" and insurer
            ' 12 shows "012". The padded HCD text is also placed into the cm.Refer condition.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + TCD.Text, "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " + HCD.Text, "")

            Label1.Text = "調交　保険基盤データ削除"
            複保.Visible = False
            複数保険者.Visible = False
            ' The multiple-insurer controls exist only when gken is "1", and only then is the
            ' saved checkbox state, including 複保, restored from the session.
            If gken.Equals("1") Then
                複保.Visible = True
                複保.AutoPostBack = True
                複数保険者.Visible = True

                LoadCheckBoxStatus()
            End If

            '削除実行ボタンにアラートダイアログを設定
            削除実行.OnClientClick = "return confirm('選択されている様式を削除しますか？');"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"

            ' When a restored 複保 is ticked, HCD is blanked and HNM shows the multiple-insurer
            ' text. A non-empty HNM also lets 状況有無_Click proceed.
            If 複保.Checked = True Then
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If

        End If

        ' This runs on every request, postbacks included, so the lock check and the enabled state
        ' of the buttons are recomputed before any click handler runs.
        Prs_ボタンCtrl()

    End Sub

    ''' <summary>
    ''' Re-enables every mapped checkbox, colours it black and turns on AutoPostBack so each tick
    ''' posts back to SEL_CheckedChanged. Distinct compares the structures field by field; because
    ''' every _Id differs, no entry is dropped.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOn()
        Dim cTmpButtonInfo As ControlTargetTableInfo
        For Each cTmpButtonInfo In DeleteTableInfoTbl.Distinct
            Dim cTmpButton As CheckBox = CType(Page.FindControl(cTmpButtonInfo._Id), CheckBox)
            cTmpButton.Enabled = True
            cTmpButton.ForeColor = Color.Black
            cTmpButton.AutoPostBack = True
        Next cTmpButtonInfo
    End Sub

    ''' <summary>
    ''' Leaves each checkbox enabled and only greys its text; AutoPostBack is not changed.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOff()
        Dim cTmpButtonInfo As ControlTargetTableInfo
        For Each cTmpButtonInfo In DeleteTableInfoTbl.Distinct
            Dim cTmpButton As CheckBox = CType(Page.FindControl(cTmpButtonInfo._Id), CheckBox)
            cTmpButton.Enabled = True
            cTmpButton.ForeColor = Color.Gray
        Next cTmpButtonInfo
    End Sub

    ''' <summary>
    ''' Order matters: the checkboxes are enabled first, the lock may then hide the two action
    ''' buttons, and SetDelButtonStatus runs last so the delete button matches the current ticks.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()

        Call Prs_ボタンCtrlOn()

        ' 複数保険者 is usable only while 複保 is ticked, green when enabled and grey when not.
        If gken.Equals("1") Then
            複数保険者.Enabled = IIf(複保.Checked = True, True, False)
            複数保険者.ForeColor = IIf(複保.Checked = True, Color.Green, Color.Gray)
        End If


        削除実行.Visible = True
        状況有無.Visible = True

        ' The lock query runs only when gopt3 is "1" or "2"; for any other gopt3 both buttons stay
        ' visible. SysLock_Get also returns 1 when its lookup fails, so a failed lookup hides the
        ' buttons too.
        If gopt3 = "1" Or gopt3 = "2" Then
            If SysLock_Get() = 1 Then
                削除実行.Visible = False
                状況有無.Visible = False
            End If
        End If

        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' チェックボックスの状態によって削除ボタンの状態を変更する
    ''' </summary>
    Private Sub SetDelButtonStatus()

        ' Scans the map in order and stops at the first ticked box. With at least one tick the
        ' delete button is enabled in red; with none it is disabled and grey.
        Dim found As Boolean = False
        Dim ControlTargetTableInfo As ControlTargetTableInfo
        For Each ControlTargetTableInfo In DeleteTableInfoTbl

            Dim TempCheckBox As CheckBox = Page.FindControl(ControlTargetTableInfo._Id)
            If TempCheckBox.Checked = True Then
                found = True
                Exit For
            End If
        Next ControlTargetTableInfo

        If found Then
            削除実行.Enabled = True
            削除実行.ForeColor = Color.Red
        Else
            削除実行.Enabled = False
            削除実行.ForeColor = Color.Gray
        End If

    End Sub


    ''' <summary>
    ''' 削除実行ボタンクリック
    ''' </summary>
    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click

        ' intTargetKbn is 0 for the single insurer in gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ and 1 for every SEL = 1 insurer
        ' of the prefecture; all three helpers receive it.
        Dim strErrorMessage As String
        Dim intTargetKbn As Integer

        intTargetKbn = 0
        If 複保.Checked Then
            intTargetKbn = 1
        End If

        Dim CallMethodName As String = MethodBase.GetCurrentMethod().Name       'エラーログ用

        Try
            ' DbOpen throws rather than returning False, so a connection failure goes straight to
            ' the Catch below.
            Me.DbOpen()
            db.BeginTransaction()

            ' Only the table deletes are inside the transaction; an exception from any KBN削 call
            ' rolls back every delete made by this click.
            For Each ControlTargetTableInfo As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct
                Dim TempCheckBox As CheckBox = Me.Page.FindControl(ControlTargetTableInfo._Id)
                If TempCheckBox.Checked = True Then
                    ' Each table is deleted with the full 1–887 range, so in multiple mode SEL = 1
                    ' insurers outside that range are skipped, unless gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ lies in
                    ' 900–998, which drops the range filter (see KBN削).
                    For Each TableName As String In ControlTargetTableInfo._TableNames
                        '削除対象のコントロールと関連テーブル
                        Call KBN削(TableName, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, intTargetKbn, StHcd全, EdHcd全)
                    Next
                End If
            Next

            ' The commit comes before the flag rebuilds. Those updates run on the same connection
            ' after the commit, outside any transaction, so a failure in them leaves the deletes
            ' in place.
            db.CommitTransaction()

            strErrorMessage = String.Empty

            ' UpdateKibanUmu must run first because ValidateTotalCount inside UpdateCyouJyoukyou
            ' reads the TOTAL it writes. Through the ElseIf, UpdateCyouJyoukyou runs only after
            ' UpdateKibanUmu returns True. UpdateKibanUmu reports errors by returning False, while
            ' UpdateCyouJyoukyou throws, which lands in the Catch.
            If UpdateKibanUmu(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, intTargetKbn) = False Then
                strErrorMessage = "基盤有無表テーブルは更新されませんでした。"
            ElseIf UpdateCyouJyoukyou(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, intTargetKbn, StHcd市, EdHcd市) = False Then
                strErrorMessage = "調状況Ｆテーブルは更新されませんでした。"
            End If

            ' The operation log entry and the success message are written only when both rebuilds
            ' succeed; otherwise the reason goes to the text log and the user sees a generic
            ' failure.
            If String.IsNullOrEmpty(strErrorMessage) Then
                cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "削除処理（一括）", "")
                Call JMsgBox("調交 保険基盤", "削除しました。")
            Else
                cm.LogWrite(String.Format("{0} {1}", CallMethodName, strErrorMessage))
                Call JMsgBox("調交 保険基盤", "削除は行えませんでした。")
            End If

        Catch ex As Exception
            db.RollbackTransaction()
            Call LogWrite("基盤削除", MethodBase.GetCurrentMethod().Name, ex)
            Call JMsgBox("調交 保険基盤", "保険基盤データの削除に失敗しました。")
        Finally
            ' The connection is closed only if DbOpen succeeded.
            If ConFlg Then Me.DbClose()
        End Try


    End Sub

    ''' <summary>
    ''' 全選択ボタンクリック
    ''' </summary>
    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click
        ' Prs_ボタンCtrl runs first and sets Enabled = True on every mapped checkbox, so the Enabled
        ' test below passes for all of them and every box ends up ticked.
        Call Prs_ボタンCtrl()
        For Each ControlTargetTableInfo As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct
            Dim TempCheckBox As CheckBox = Me.Page.FindControl(ControlTargetTableInfo._Id)
            If TempCheckBox.Enabled Then
                TempCheckBox.Checked = True
            End If
        Next ControlTargetTableInfo

        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' 全解除ボタンクリック
    ''' </summary>
    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click

        ' Unticks every mapped checkbox regardless of its enabled state, which always leaves the
        ' delete button disabled.
        For Each ControlTargetTableInfo As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct
            Dim TempCheckBox As CheckBox = Me.Page.FindControl(ControlTargetTableInfo._Id)
            TempCheckBox.Checked = False
        Next ControlTargetTableInfo

        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' 複数保険者ボタンクリック
    ''' </summary>
    Protected Sub 複数保険者_Click(sender As Object, e As EventArgs) Handles 複数保険者.Click
        '複数保険者の選択

        SaveCheckBoxStatus()

        ' The checkbox state is saved to the session before pm is changed, so LoadCheckBoxStatus
        ' can restore the ticks on the next fresh load of this page while gken is "1". gmenu
        ' records this page, gmenu1–3 are cleared, and the updated pm is written back to the
        ' session before the redirect.
        pm.gmenu = "基盤削除.aspx"

        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Response.Redirect("複数選択.aspx")

    End Sub



    ''' <summary>
    ''' 状況有無ボタンクリック
    ''' </summary>
    Protected Sub 状況有無_Click(sender As Object, e As EventArgs) Handles 状況有無.Click

        ' The local cm and db hide the page fields, so this handler uses its own connection,
        ' independent of ConFlg, DbOpen and DbClose. No transaction is used, so the first DELETE
        ' stays even if the second fails.
        Dim cm As New ClsCommon
        Dim db As New OdbcDbIf
        Dim sqlstr As String = ""
        Dim intTargetKbn As Integer

        ' HNM is empty only when no insurer name was found; in multiple mode it holds the
        ' multiple-insurer text and the check passes.
        If HNM.Text = "" Then
            Call JMsgBox("調交 保険基盤", "削除を行う保険者を選択して下さい。")
            Exit Sub
        End If

        intTargetKbn = IIf(複保.Checked = True, 1, 0)

        Try

            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)

            '●調状況Ｆ(DIV='K')
            sqlstr = ""
            ' Removes the DIV 'K' progress rows for the year. In multiple mode a correlated
            ' subquery on 保険者マスタ.SEL = 1 picks the insurers, so no HCD range applies, unlike KBN削.
            ' BETWEEN with the same value at both ends matches only gﾈﾝﾄﾞ.
            sqlstr += " DELETE FROM 調状況Ｆ as tb1"
            sqlstr += "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ

            If intTargetKbn = 0 Then
                sqlstr += "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                sqlstr += "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If

            sqlstr += "    AND tb1.div = 'K'"
            sqlstr += "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            sqlstr += "                      AND '" & gﾈﾝﾄﾞ & "'"

            db.ExecuteSql5(sqlstr, -1)

            '●基盤有無表
            sqlstr = ""
            ' This DELETE has no DIV condition, so the whole 基盤有無表 row goes. UpdateKibanUmu only
            ' updates existing rows, so it will not recreate a row removed here.
            sqlstr += " DELETE FROM 基盤有無表 as tb1"
            sqlstr += "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ

            If intTargetKbn = 0 Then
                sqlstr += "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                sqlstr += "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If

            sqlstr += "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            sqlstr += "                      AND '" & gﾈﾝﾄﾞ & "'"
            db.ExecuteSql5(sqlstr, -1)

            ' The log entry is written through the local connection before the success message is
            ' queued.
            cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "削除処理（一括）進行状況", "")


            Call JMsgBox("調交 保険基盤", "進行状況をクリアしました。")

        Catch ex As Exception
            ' Errors are shown to the user with the exception text and are not written to the log.
            Call JMsgBox("調交 保険基盤 エラー", ex.Message)
        Finally
            ' The local connection is disposed and then disconnected whether or not the deletes
            ' succeeded.
            db.Dispose()
            db.Disconnect()

        End Try

    End Sub

    ''' <summary>
    ''' 終了ボタンクリック
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        'メニューの選択

        Session.Remove("CheckBoxStatus")
        ' Removing both keys makes the next visit rebuild the table map and start with no saved
        ' ticks.
        Session.Remove("UpdateTableInfoTbl")

        Response.Redirect("補助MENU.aspx")

    End Sub


    ''' <summary>
    ''' Every mapped checkbox posts back on change (AutoPostBack is set in Prs_ボタンCtrlOn), and this
    ''' handler only refreshes the delete button's state.
    ''' </summary>
    Private Sub SEL_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Y03.CheckedChanged, Y01.CheckedChanged, Y024.CheckedChanged, Y023.CheckedChanged, Y022.CheckedChanged, Y02.CheckedChanged, Y0242F.CheckedChanged, Y0241FN.CheckedChanged, Y0241F.CheckedChanged, Y0234FN.CheckedChanged, Y0234F.CheckedChanged, Y0233FN.CheckedChanged, Y0233F.CheckedChanged, Y0232FN.CheckedChanged, Y0232F.CheckedChanged, Y0231FN.CheckedChanged, Y0231F.CheckedChanged, Y0224FN.CheckedChanged, Y0224F.CheckedChanged, Y0223FN.CheckedChanged, Y0223F.CheckedChanged, Y0222FN.CheckedChanged, Y0222F.CheckedChanged, Y0221FN.CheckedChanged, Y0221F.CheckedChanged, Y0214FN.CheckedChanged, Y0214F.CheckedChanged, Y0213FN.CheckedChanged, Y0213F.CheckedChanged, Y0212FN.CheckedChanged, Y0212F.CheckedChanged, Y0211FN.CheckedChanged, Y0211F.CheckedChanged
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' The IIf lines set the same values that the If/Else below sets again; the If/Else also
    ''' switches the insurer display between multiple mode and the single insurer.
    ''' </summary>
    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged
        複数保険者.Enabled = IIf(複保.Checked = True, True, False)
        複数保険者.ForeColor = IIf(複保.Checked = True, Color.Green, Color.Gray)
        If 複保.Checked = True Then
            複数保険者.Enabled = True
            複数保険者.ForeColor = Color.Green
            HCD.Text = ""
            HNM.Text = "複数保険者処理"
        Else
            複数保険者.Enabled = False
            複数保険者.ForeColor = Color.Gray
            ' Unticking restores the zero-padded single insurer code and looks its name up again
            ' in 保険者マスタ.
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " + HCD.Text, "")
        End If

    End Sub

    ''' <summary>
    ''' Opens pName in a scrollable, resizable 900×750 window at the top-left, registered as a
    ''' startup script so it runs when the response loads in the browser.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional pTitle As String = "印刷画面")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub


    ''' <summary>
    ''' Records one entry for each mapped checkbox, plus 複保 when gken is "1", so that multiple mode
    ''' is restored along with the table ticks.
    ''' </summary>
    Private Sub SaveCheckBoxStatus()

        CheckBoxStatusTbl.Clear()

        For Each TaskTableInfo As ControlTargetTableInfo In DeleteTableInfoTbl
            Dim TempCheckBox As CheckBox = Me.Page.FindControl(TaskTableInfo._Id)
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(TempCheckBox.ID, TempCheckBox.Text, TempCheckBox.Checked))
        Next

        If gken.Equals("1") Then
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(複保.ID, 複保.Text, 複保.Checked))
        End If

        ' The whole list is stored each time, replacing any earlier saved state.
        Session("CheckBoxStatus") = CheckBoxStatusTbl

    End Sub

    Private Sub LoadCheckBoxStatus()

        ' With nothing saved the checkboxes keep their default state. The saved list replaces the
        ' field list, and each control is located again by its saved _Id.
        If Session("CheckBoxStatus") Is Nothing = False Then
            CheckBoxStatusTbl.Clear()
            CheckBoxStatusTbl = Session("CheckBoxStatus")

            For Each CheckBoxStatusInfo As CheckBoxStatusInfo In CheckBoxStatusTbl
                Dim TempCheckBox As CheckBox = Me.Page.FindControl(CheckBoxStatusInfo._Id)
                TempCheckBox.Checked = CheckBoxStatusInfo._Checked
            Next
        End If

    End Sub

    ''' <summary>
    ''' pMsg2 has CR, LF and both quote characters stripped so it cannot end the single-quoted
    ''' JavaScript literal; pMsg1 is inserted as is. pMsg1 is also the script key, so two alerts
    ''' with the same title in one request register only once.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace(Chr(34), "")

        ScriptManager.RegisterStartupScript(Me, Me.GetType(), pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)

    End Sub


    ''' <summary>
    ''' The connection is opened on the shared db; success sets ConFlg. On failure the exception is
    ''' rethrown with this method's name prefixed, so the function returns True or throws and never
    ''' returns False.
    ''' </summary>
    Private Function DbOpen() As Boolean

        Dim RtnCode As Boolean = False

        Try

            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            ConFlg = True
            RtnCode = True

        Catch ex As Exception
            ' 発生元の関数名をメッセージの先頭に加え、呼び戻しスタックに送る
            Throw New Exception(String.Format("{0} {1}", MethodBase.GetCurrentMethod().Name, ex.Message), ex)

        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' Disconnects and disposes the shared db and clears ConFlg. Errors are rethrown with this
    ''' method's name prefixed.
    ''' </summary>
    Private Function DbClose() As Boolean

        Dim RtnCode As Boolean = False
        Try

            db.Disconnect()
            db.Dispose()
            ConFlg = False
            RtnCode = True
        Catch ex As Exception
            ' 発生元の関数名をメッセージの先頭に加え、呼び戻しスタックに送る
            Throw New Exception(String.Format("{0} {1}", MethodBase.GetCurrentMethod().Name, ex.Message), ex)
        End Try

        Return RtnCode

    End Function

    ''' <summary>
    ''' パラメータのテーブル名と年度・都道府県コード・保険者コードで対象レコードを
    ''' 削除する。
    ''' </summary>
    ''' <param name="gTBL">対象のテーブル名</param>
    ''' <param name="gNENDO">年度</param>
    ''' <param name="gTCD">都道府県コード</param>
    ''' <param name="gHCD">保険者コード</param>
    ''' <param name="gSEL">削除区分( 0:単一保険者/1:複数保険者 )</param>
    ''' <param name="gSHCD">削除対象保険者のコードの開始</param>
    ''' <param name="gEHCD">削除対象保険者のコードの終端</param>
    Private Function KBN削(ByVal gTBL As String, ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gSEL As Integer, ByVal gSHCD As Integer, ByVal gEHCD As Integer) As Boolean
        ' Reads the target insurers from 保険者マスタ, then for each one issues a DELETE on gTBL limited
        ' to the year, prefecture and insurer number. It runs on the caller's connection, so the
        ' deletes join the caller's transaction. It returns True after the last insurer or throws.
        Dim read_保険者マスタ As OdbcDataReader = Nothing         '保険者マスタ用レコードセット
        Dim result As Boolean = False

        'SQL生成用StringBuilder
        Dim sql_sb1 As New StringBuilder           '保険者マスタ選択用
        Dim sql_sb2 As New StringBuilder           '指定テーブル削除用

        '●保険者マスタ
        sql_sb1.Append("Select TCD, HCD From 保険者マスタ")
        sql_sb1.Append(String.Format(" Where TCD = {0}", gTCD))       '都道府県コード
        ' gSEL 0 limits the selection to gHCD; any other value takes every SEL = 1 insurer of the
        ' prefecture.
        If gSEL = 0 Then
            sql_sb1.Append(String.Format(" And HCD = {0}", gHCD))     '保険者コード
        Else
            sql_sb1.Append(" And SEL = 1")
        End If
        ' When gHCD is in 900–998 the HCD range is not applied. Example: with gSEL = 1 and gHCD =
        ' 905, SEL = 1 insurers with codes above 887 are included; with gHCD = 12 only codes 1–887
        ' (the range passed in) qualify.
        If (gHCD >= 900 And gHCD <= 998) Then
        Else
            sql_sb1.Append(String.Format(" And HCD Between {0} And {1}", gSHCD, gEHCD))
        End If
        sql_sb1.Append(" Order By HCD")
        sql_sb1.Append(";")
        'SQL文完成
        Try
            read_保険者マスタ = db.ExecuteSql2(sql_sb1.ToString, -1)            '保険者マスタを開く
            ' The insurer reader stays open while each DELETE executes. Insurers are handled in
            ' HCD order, and an insurer with no rows in gTBL simply deletes nothing.
            While read_保険者マスタ.Read()
                sql_sb2.Clear()
                sql_sb2.Append(String.Format("Delete From {0}", gTBL))                     '選択したテーブル名
                ' gNENDO goes into the SQL through String.Format's default Date text, so the 年度
                ' comparison relies on that text matching the column.
                sql_sb2.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gNENDO, read_保険者マスタ("TCD"), read_保険者マスタ("HCD")))   '保険者の属する都道府県コードと保険者コード
                sql_sb2.Append(";")
                db.ExecuteSql2(sql_sb2.ToString, -1).Dispose()       '対象レコードを削除
            End While
            read_保険者マスタ.Dispose()
            result = True
        Catch ex As Exception
            Call LogWrite("基盤削除", MethodBase.GetCurrentMethod().Name, ex)  'エラー内容をログに記載
            ' After logging, the exception is rethrown so 削除実行_Click rolls back the whole
            ' transaction.
            Throw ex
        Finally

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Builds "SELECT pData FROM pTable [WHERE pCond]" with all three parts inserted verbatim and
    ''' checks only whether any row comes back.
    ''' </summary>
    Public Function Exist(pKbn As Integer, pTable As String, pData As String, Optional pCond As String = "") As Boolean

        Dim dr As OdbcDataReader
        Dim rtn As Boolean = False
        Dim CallMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name       'エラーログ用
        Dim sqlstr As String = ""

        sqlstr = "SELECT " + pData + " FROM " + pTable
        If pCond <> "" Then
            sqlstr += " WHERE " + pCond
        End If
        sqlstr += ";"


        Try

            dr = db.ExecuteSql2(sqlstr, -1)
            ' pKbn = 1 means "rows exist" and any other value means "no rows exist". Example: a
            ' table holding a matching row gives True for Exist(1, ...) and False for Exist(0,
            ' ...).
            If dr.HasRows Then
                If pKbn = 1 Then
                    rtn = True
                Else
                    rtn = False
                End If
            Else
                If pKbn = 1 Then
                    rtn = False
                Else
                    rtn = True
                End If

            End If

            dr.Dispose()

        Catch ex As Exception
            Call LogWrite("基盤削除", MethodBase.GetCurrentMethod().Name, ex)   ' 発生元の関数名をメッセージの先頭に加え、呼び戻しスタックに送る
            ' The error is logged and then rethrown with this method's name prefixed; inside
            ' UpdateKibanUmu it is caught there and turns into a False result.
            Throw New Exception(String.Format("{0} {1}", CallMethodName, ex.Message), ex)
        End Try

        Return rtn

    End Function


    ''' <summary>
    ''' Shifts a date string by KAZU years, months or days, chosen by pYM; any other pYM returns the
    ''' parsed date unchanged.
    ''' </summary>
    Public Function HidukeWA(ByVal pDate As String, ByVal KAZU As String, ByVal pYM As String) As Date

        Dim ret As String = pDate
        Dim CallMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name       'エラーログ用

        Try

            If pDate = "" Then Return ret

            ' An eight-character value is read as yyyyMMdd. Example: "20190401" becomes
            ' "2019/04/01" before parsing, and with pYM = "M" and KAZU "3" the result is
            ' 2019/07/01.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If

            Dim HIDUKE As DateTime = Date.Parse(pDate)

            If pYM = "Y" Then
                HIDUKE = HIDUKE.AddYears(KAZU)
            End If
            If pYM = "M" Then
                HIDUKE = HIDUKE.AddMonths(KAZU)
            End If
            If pYM = "D" Then
                HIDUKE = HIDUKE.AddDays(CInt(KAZU))
            End If

            ' The result goes through ToString and back through CDate, so it relies on the current
            ' culture reading its own date text.
            ret = HIDUKE.ToString
            Return CDate(ret)

        Catch ex As Exception
            Call LogWrite("基盤削除", MethodBase.GetCurrentMethod().Name, ex)   ' 発生元の関数名をメッセージの先頭に加え、呼び戻しスタックに送る
            Throw New Exception(String.Format("{0} {1}", CallMethodName, ex.Message), ex)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' 調状況Ｆのフラグを更新
    ''' </summary>
    ''' <param name="gNENDO">対象の年度</param>
    ''' <param name="gTCD">対象の都道府県</param>
    ''' <param name="gHCD">対象の保険者</param>
    ''' <param name="gSEL">削除区分( 0:単一保険者/1:複数保険者 )</param>
    ''' <returns>( True:正常終了/False:異常終了 )</returns>
    Private Function UpdateCyouJyoukyou(ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gFLG As Integer, ByVal gSEL As Integer, ByVal gSHCD As Integer, ByVal gEHCD As Integer) As Boolean
        ' Resets the DIV 'K' progress row in 調状況Ｆ for each target insurer. The check, print,
        ' floppy and complete flags are kept only when ValidateTotalCount confirms that the
        ' rebuilt TOTAL still matches 様式合計; otherwise they are zeroed. gFLG is accepted but not
        ' read here.
        Dim read_保険者マスタ As OdbcDataReader = Nothing
        Dim read_調状況Ｆ As OdbcDataReader = Nothing
        Dim result As Boolean = False

        'SQL生成用StringBuilder
        Dim sql_sb1 As New StringBuilder           '保険者マスタ選択用
        Dim sql_sb2 As New StringBuilder           '調状況Ｆ選択用
        Dim sql_sb3 As New StringBuilder           '調状況Ｆ更新用

        ' 変数
        Dim StrMsg As String = String.Empty 'メッセージ
        Dim intTotalNum As Integer = 0 '処理件数
        Dim intValidateTotalCateCount As Integer = 0
        Dim CallMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name       'エラーログ用

        ' gken is read from the session copy of Param rather than the page field; both come from
        ' the same session value.
        Dim pm As ClsCommon.Param_Struct
        pm = CType(Session("Param"), ClsCommon.Param_Struct)
        If pm.gken = "1" Then             '県の場合
            ' KBKCL returns True or throws, so in practice this line either continues or
            ' propagates an exception to 削除実行_Click's Catch.
            If KBKCL(gTCD, gNENDO) = False Then Exit Function  '調状県Ｆの保険者＝0のレコードをクリア
        End If

        sql_sb1.Append("Select TCD, HCD From 保険者マスタ")
        sql_sb1.Append(String.Format(" Where TCD = {0}", gTCD))       '都道府県コード
        If gSEL = 0 Then
            sql_sb1.Append(String.Format(" And HCD = {0}", gHCD))     '保険者コード
        Else
            sql_sb1.Append(" And SEL = 1")
        End If
        ' Insurer selection follows the same rules as KBN削: single or SEL = 1 mode, and the HCD
        ' range is dropped when gHCD is 900–998.
        If (gHCD >= 900 And gHCD <= 998) Then
        Else
            sql_sb1.Append(String.Format(" And HCD Between {0} And {1}", gSHCD, gEHCD))
        End If
        sql_sb1.Append(" Order By HCD")
        sql_sb1.Append(";")
        'SQL文完成
        Try

            read_保険者マスタ = db.ExecuteSql2(sql_sb1.ToString, -1)            '保険者マスタを開く
            '●保険者マスタ
            While read_保険者マスタ.Read()

                ' intTotalNum and intValidateTotalCateCount are counted but do not affect the
                ' result.
                intTotalNum += 1
                sql_sb2.Clear()
                sql_sb2.Append("Select * From 調状況Ｆ")
                sql_sb2.Append(String.Format(" Where NENDO = '{0}' And TCD = {1}", gNENDO, read_保険者マスタ("TCD")))
                sql_sb2.Append(String.Format(" And HCD = '{0}'", read_保険者マスタ("HCD")))
                sql_sb2.Append(" And DIV ='K'")
                sql_sb2.Append(";")

                read_調状況Ｆ = db.ExecuteSql2(sql_sb2.ToString, -1)          '調状況Ｆのレコード取得

                ' Insurers without a DIV 'K' row in 調状況Ｆ are skipped, and only the first matching
                ' row is read.
                If read_調状況Ｆ.HasRows Then   '調状況Ｆにレコードがある
                    read_調状況Ｆ.Read()

                    Dim blnValidateTotalCateCount As Boolean

                    intValidateTotalCateCount += 1

                    ' Example: if the rebuilt TOTAL is 18 and 様式合計 is 20, this is False and the
                    ' later flags are zeroed; with 20 and 20 they keep their stored values.
                    blnValidateTotalCateCount = ValidateTotalCount(CDate(read_調状況Ｆ("NENDO")), read_調状況Ｆ("TCD"), read_調状況Ｆ("HCD"))

                    sql_sb3.Clear()
                    sql_sb3.Append("Update 調状況Ｆ SET")
                    ' 選択Ｆ, 前処理Ｆ, 画面Ｆ and 更新Ｆ are written back with the values just read, so they
                    ' are unchanged.
                    sql_sb3.Append(String.Format(" 選択Ｆ = {0}, 前処理Ｆ = {1}, 画面Ｆ={2}, 更新Ｆ = {3}", read_調状況Ｆ("選択Ｆ"), read_調状況Ｆ("前処理Ｆ"), read_調状況Ｆ("画面Ｆ"), read_調状況Ｆ("更新Ｆ")))
                    If blnValidateTotalCateCount Then
                        sql_sb3.Append(String.Format(", ﾁｪｯｸＦ = {0}, 印刷Ｆ = {1}, ﾌﾛｯﾋﾟｨＦ = {2}, 完了Ｆ = {3}", read_調状況Ｆ("ﾁｪｯｸＦ"), read_調状況Ｆ("印刷Ｆ"), read_調状況Ｆ("ﾌﾛｯﾋﾟｨＦ"), read_調状況Ｆ("完了Ｆ")))
                    Else
                        sql_sb3.Append(", ﾁｪｯｸＦ = 0, 印刷Ｆ = 0, ﾌﾛｯﾋﾟｨＦ = 0, 完了Ｆ = 0")
                    End If
                    sql_sb3.Append(String.Format(", ﾁｪｯｸ未Ｆ = {0}, 集計Ｆ = {1}", read_調状況Ｆ("ﾁｪｯｸ未Ｆ"), read_調状況Ｆ("集計Ｆ")))
                    ' The check, print and report dates and times are cleared in every case, match
                    ' or not.
                    sql_sb3.Append(", ﾁｪｯｸ日付 = Null, ﾁｪｯｸ時間 = Null, 印刷日付 = Null, 印刷時間 = Null")
                    sql_sb3.Append(", 報告日付 = Null, 報告時間 = Null")
                    sql_sb3.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And DIV = '{3}'", read_調状況Ｆ("NENDO"), read_調状況Ｆ("TCD"), read_調状況Ｆ("HCD"), read_調状況Ｆ("DIV")))
                    sql_sb3.Append(";")

                    If blnValidateTotalCateCount = False Then
                        ' This log deletion is limited only by NENDO1, 業務 and 動作内容, not by
                        ' prefecture or insurer, and it is appended to the same batch as the
                        ' UPDATE.
                        sql_sb3.Append("Delete From 調log情報 Where NENDO1 ='" & gNENDO & "' And 業務 = '保険基盤' And 動作内容 = '県への報告（成功）';")
                    End If

                    ' The UPDATE, and the DELETE when one was appended, are sent in a single
                    ' ExecuteSql call.
                    db.ExecuteSql(sql_sb3.ToString, -1)         'フラグを未着手にする

                End If
                read_調状況Ｆ.Dispose()
            End While
            read_保険者マスタ.Dispose()

            ' StrMsg is not filled anywhere in this method, so finishing the loop returns True;
            ' errors throw instead.
            If String.IsNullOrEmpty(StrMsg) Then
                result = True
            Else
                cm.LogWrite(String.Format("{0} {1}", CallMethodName, StrMsg))   'メッセージがある場合
            End If

        Catch ex As Exception
            Call LogWrite("基盤削除", MethodBase.GetCurrentMethod().Name, ex)   ' 発生元の関数名をメッセージの先頭に加え、呼び戻しスタックに送る
            ' The exception is rethrown after logging so 削除実行_Click reports the failure.
            Throw ex
        Finally

        End Try

        Return result

    End Function

    ''' <summary>
    ''' For each 保険者マスタ row of the prefecture with HCD = 0, resets that code's DIV 'K' row in 調状県Ｆ
    ''' for the year, inserting the row when none exists. With no HCD = 0 row nothing is written.
    ''' </summary>
    Private Function KBKCL(ByVal gTCD As Integer, ByVal gNENDO As Date) As Boolean

        Dim strSQL As String = ""
        Dim dt As OdbcDataReader = Nothing

        Dim cm As New ClsCommon
        Dim CallMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name       'エラーログ用

        Try
            '1-保険者マスタの都道府県、保険者＝0を読む
            strSQL = ""
            strSQL += " SELECT * FROM 保険者マスタ"
            strSQL += "  WHERE TCD=" & gTCD & " AND HCD=0"

            dt = db.ExecuteSql2(strSQL, -1)

            If dt.HasRows Then
                While dt.Read
                    '2-Update
                    strSQL = ""
                    strSQL += "UPDATE 調状県Ｆ"
                    strSQL += "   SET 保険者Ｆ = 0"
                    strSQL += "      ,ﾁｪｯｸＦ   = 0"
                    strSQL += "      ,集計Ｆ   = 0"
                    strSQL += "      ,印刷Ｆ   = 0"
                    strSQL += "      ,ﾌﾛｯﾋﾟｨＦ = 0"
                    strSQL += "      ,完了Ｆ   = 0"
                    strSQL += "      ,ﾁｪｯｸ日付 = Null"
                    strSQL += "      ,ﾁｪｯｸ時間 = Null"
                    strSQL += "      ,印刷日付 = Null"
                    strSQL += "      ,印刷時間 = Null"
                    strSQL += " WHERE NENDO = '" & gNENDO & "'"
                    strSQL += "   AND TCD  = " & dt("TCD")
                    strSQL += "   AND HCD  = " & dt("HCD")
                    strSQL += "   AND DIV  = 'K'"

                    '3-更新結果=0(該当なし)なら追加
                    If db.ExecuteSql5(strSQL, -1) = 0 Then
                        'Insert
                        strSQL = ""
                        strSQL += "INSERT INTO 調状県Ｆ"
                        strSQL += "  ("
                        strSQL += "   NENDO"
                        strSQL += "  ,TCD"
                        strSQL += "  ,HCD"
                        strSQL += "  ,DIV"
                        strSQL += "  ,保険者Ｆ"
                        strSQL += "  ,ﾁｪｯｸＦ"
                        strSQL += "  ,集計Ｆ"
                        strSQL += "  ,印刷Ｆ"
                        strSQL += "  ,ﾌﾛｯﾋﾟｨＦ"
                        strSQL += "  ,完了Ｆ"
                        strSQL += "  ,ﾁｪｯｸ日付"
                        strSQL += "  ,ﾁｪｯｸ時間"
                        strSQL += "  ,印刷日付"
                        strSQL += "  ,印刷時間"
                        strSQL += ") Values  ("
                        strSQL += "'" & gNENDO & "'"
                        strSQL += "," & dt("TCD")
                        strSQL += "," & dt("HCD")
                        strSQL += ",'K'"
                        strSQL += ",0"
                        strSQL += ",0"
                        strSQL += ",0"
                        strSQL += ",0"
                        strSQL += ",0"
                        strSQL += ",0"
                        strSQL += ",Null"
                        strSQL += ",Null"
                        strSQL += ",Null"
                        strSQL += ",Null"
                        strSQL += ")"

                        db.ExecuteSql5(strSQL, -1)
                    End If

                End While

            End If

            dt.Dispose()
            '4-処理終了
        Catch ex As Exception
            Call LogWrite("基盤削除", MethodBase.GetCurrentMethod().Name, ex)   ' 発生元の関数名をメッセージの先頭に加え、呼び戻しスタックに送る
            Throw ex
        Finally

        End Try
        ' Always returns True when no exception occurs; failures are logged and rethrown.
        Return True
    End Function

    ''' <summary>
    ''' Recomputes the FLGnn columns and TOTAL of existing 基盤有無表 rows by asking Exist, table by
    ''' table, whether data remains for each insurer. Exceptions are logged and swallowed, so the
    ''' result is True on success and False on any error.
    ''' </summary>
    Public Function UpdateKibanUmu(ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal g選択 As Integer) As Boolean

        Dim sql_sb1 As New StringBuilder             '基盤有無表更新用

        Dim read_保険者マスタ As OdbcDataReader = Nothing
        Dim read_基盤有無表 As OdbcDataReader = Nothing
        Dim cm As New ClsCommon
        Dim strErrMsg As String = String.Empty

        '1-様式テーブルとフラグ番号の対応
        Dim listDefSettingFlag As New List(Of DefSettingFlag)
        '全保険者　県　D_自分
        listDefSettingFlag.Add(New DefSettingFlag("様式21HF1", 1))
        ' Only the tables in this list feed a flag. For example, 様式21HF12 and 様式21HF13 are deleted
        ' under Y0211F but have no FLG column here.
        listDefSettingFlag.Add(New DefSettingFlag("様式21HF2", 2))
        listDefSettingFlag.Add(New DefSettingFlag("様式21HF3", 3))
        listDefSettingFlag.Add(New DefSettingFlag("様式21HF4", 4))
        listDefSettingFlag.Add(New DefSettingFlag("様式22HF1", 5))
        listDefSettingFlag.Add(New DefSettingFlag("様式22HF2", 6))
        listDefSettingFlag.Add(New DefSettingFlag("様式22HF3", 7))
        listDefSettingFlag.Add(New DefSettingFlag("様式22HF4", 8))
        listDefSettingFlag.Add(New DefSettingFlag("様式23HF01", 9))
        listDefSettingFlag.Add(New DefSettingFlag("様式23HF02", 10))
        listDefSettingFlag.Add(New DefSettingFlag("様式23HF03", 11))
        listDefSettingFlag.Add(New DefSettingFlag("様式23HF04", 12))
        listDefSettingFlag.Add(New DefSettingFlag("様式24HF1", 13))
        listDefSettingFlag.Add(New DefSettingFlag("様式24HF2", 14))
        listDefSettingFlag.Add(New DefSettingFlag("様式2H", 15))
        listDefSettingFlag.Add(New DefSettingFlag("様式22H", 16))
        listDefSettingFlag.Add(New DefSettingFlag("様式23H0", 17))
        listDefSettingFlag.Add(New DefSettingFlag("様式24H", 18))
        listDefSettingFlag.Add(New DefSettingFlag("様式1H", 19))
        listDefSettingFlag.Add(New DefSettingFlag("様式3H", 20))
        '全保険者　県　N_D_自分
        listDefSettingFlag.Add(New DefSettingFlag("様式21HF1N", 21))
        listDefSettingFlag.Add(New DefSettingFlag("様式21HF2N", 22))
        listDefSettingFlag.Add(New DefSettingFlag("様式21HF3N", 23))
        listDefSettingFlag.Add(New DefSettingFlag("様式21HF4N", 24))
        listDefSettingFlag.Add(New DefSettingFlag("様式22HF1N", 25))
        listDefSettingFlag.Add(New DefSettingFlag("様式22HF2N", 26))
        listDefSettingFlag.Add(New DefSettingFlag("様式22HF3N", 27))
        listDefSettingFlag.Add(New DefSettingFlag("様式22HF4N", 28))
        listDefSettingFlag.Add(New DefSettingFlag("様式23HF01N", 29))
        listDefSettingFlag.Add(New DefSettingFlag("様式23HF02N", 30))
        listDefSettingFlag.Add(New DefSettingFlag("様式23HF03N", 31))
        listDefSettingFlag.Add(New DefSettingFlag("様式23HF04N", 32))
        listDefSettingFlag.Add(New DefSettingFlag("様式24HF1N", 33))

        UpdateKibanUmu = False

        Try
            '2-保険者マスタの選択
            sql_sb1.Append("Select TCD, HCD From 保険者マスタ")
            sql_sb1.Append(String.Format(" Where TCD = {0}", gTCD))
            If g選択 = 0 Then         '単一保険者を選択していた場合
                sql_sb1.Append(String.Format(" And HCD = {0}", gHCD)) '選択した保険者のデータを取得
            Else
                ' Multiple mode always applies the 1–887 range, with no 900–998 exception as in
                ' KBN削; single mode applies no range at all.
                sql_sb1.Append(String.Format(" And SEL = 1 And HCD Between {0} And {1}", StHcd全, EdHcd全))
            End If
            sql_sb1.Append(" Order By HCD")
            sql_sb1.Append(";")
            '3-SQL文完成
            read_保険者マスタ = db.ExecuteSql2(sql_sb1.ToString, -1)
            '4-保険者マスタ
            If read_保険者マスタ.HasRows Then
                While read_保険者マスタ.Read()
                    '5-保険者ごとの基盤有無表のレコード取得
                    sql_sb1.Clear()
                    sql_sb1.Append("SELECT * FROM 基盤有無表 as t1")
                    ' 基盤有無表 is looked up with gTCD and the insurer's HCD for the year.
                    sql_sb1.Append(String.Format(" WHERE t1.NENDO = '{0}' AND t1.TCD = {1} AND t1.HCD = {2}", gNENDO, gTCD, read_保険者マスタ("HCD")))
                    sql_sb1.Append(";")
                    read_基盤有無表 = db.ExecuteSql2(sql_sb1.ToString, -1)
                    ' Only existing 基盤有無表 rows are updated; an insurer with no row is left without
                    ' one.
                    If read_基盤有無表.HasRows Then

                        While read_基盤有無表.Read()                                    '6-レコードがある

                            Dim intFlgTotalNum As Integer = 0
                            sql_sb1.Clear()
                            sql_sb1.Append("UPDATE 基盤有無表 SET")
                            ' NENDO, TCD and HCD are set to the values the row already has, and
                            ' the WHERE clause repeats them.
                            sql_sb1.Append(String.Format(" NENDO='{0}', TCD={1}, HCD={2}", gNENDO, read_基盤有無表("TCD"), read_基盤有無表("HCD")))
                            For Each DefSettingFlag As DefSettingFlag In listDefSettingFlag
                                ' The flag number is padded to two digits. Example: 様式21HF1 writes
                                ' FLG01 and 様式24HF1N writes FLG33.
                                sql_sb1.Append(String.Format(", FLG{0} = ", DefSettingFlag._FlgNo.ToString.PadLeft(2, "0"c)))

                                ' Each flag costs one Exist query, so 33 queries run for every
                                ' 基盤有無表 row. A match writes 1 and adds to the TOTAL count.
                                If Exist(1, DefSettingFlag._TargetTable, "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gNENDO, read_基盤有無表("TCD"), read_基盤有無表("HCD"))) Then
                                    sql_sb1.Append("1")             '保険者のデータがあればFLGに1、なければ0を設定
                                    intFlgTotalNum += 1
                                Else
                                    sql_sb1.Append("0")
                                End If
                            Next

                            ' FLG34 through FLG50 have no table here and are always reset to 0.
                            For i As Integer = 34 To 50
                                sql_sb1.Append(String.Format(", FLG{0} = 0", i.ToString.PadLeft(2, "0"c)))
                            Next

                            ' TOTAL is the number of flags set to 1. Example: if only 様式2H and
                            ' 様式1H still have rows, FLG15 and FLG19 are 1, all others 0, and TOTAL
                            ' is 2.
                            sql_sb1.Append(String.Format(", TOTAL = {0}", intFlgTotalNum.ToString))
                            sql_sb1.Append(String.Format(" WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2}", gNENDO, read_基盤有無表("TCD"), read_基盤有無表("HCD")))
                            sql_sb1.Append(";")
                            db.ExecuteSql5(sql_sb1.ToString, -1)        '基盤有無表を更新
                        End While
                    End If
                    read_基盤有無表.Dispose()

                End While
            End If
            ' strErrMsg is never filled, so reaching this point returns True.
            If String.IsNullOrEmpty(strErrMsg) Then
                UpdateKibanUmu = True
            End If

        Catch ex As Exception
            ' No rethrow: the function returns False, which 削除実行_Click turns into its "基盤有無表"
            ' message.
            Call LogWrite("基盤削除", MethodBase.GetCurrentMethod().Name, ex)
            ' 例外処理は行わない
        Finally
            ' Readers from earlier loop passes were disposed inside the loop; only the last ones
            ' are disposed here.
            If read_基盤有無表 IsNot Nothing Then read_基盤有無表.Dispose()
            If read_保険者マスタ IsNot Nothing Then read_保険者マスタ.Dispose()
        End Try

        Return UpdateKibanUmu

    End Function

    ''' <summary>
    ''' 基盤有無表テーブルのTOTAL列と基様式選択表テーブルの様式合計が一致するか確認する
    ''' </summary>
    ''' <param name="gNENDO">対象の年度</param>
    ''' <param name="gTCD">対象の都道府県</param>
    ''' <param name="gHCD">対象の保険者</param>
    ''' <returns>( True:一致/False:不一致または該当なし )</returns>
    Private Function ValidateTotalCount(ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer) As Boolean
        ' Returns True only when both the 基盤有無表 row and the 基様式選択表 row exist for the year,
        ' prefecture and insurer and their TOTAL and 様式合計 are equal. Missing rows or any exception
        ' give False.
        Dim strSqlKihan As String = String.Empty
        Dim strSqlKijun As String = String.Empty
        Dim read_基盤有無表 As OdbcDataReader = Nothing
        Dim read_基様式選択表 As OdbcDataReader = Nothing
        Dim CallMethodName As String = MethodBase.GetCurrentMethod().Name       'エラーログ用
        Dim strErrMsg As String = String.Empty

        ValidateTotalCount = False

        Try

            strSqlKihan = String.Format("SELECT * FROM 基盤有無表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
            strSqlKijun = String.Format("SELECT * FROM 基様式選択表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)

            read_基盤有無表 = db.ExecuteSql2(strSqlKihan, -1)


            If read_基盤有無表.HasRows Then

                read_基盤有無表.Read()

                read_基様式選択表 = db.ExecuteSql2(strSqlKijun, -1)

                If read_基様式選択表.HasRows Then

                    read_基様式選択表.Read()

                    ' The two values are compared late-bound as Objects. Example: TOTAL 20 and
                    ' 様式合計 20 give True; TOTAL 18 and 様式合計 20 give False.
                    If read_基盤有無表("TOTAL") = read_基様式選択表("様式合計") Then

                        ValidateTotalCount = True

                    End If

                Else
                    strErrMsg = String.Format("基様式選択表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
                End If
            Else
                strErrMsg = String.Format("基盤有無表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
            End If
        Catch ex As Exception
            ' The exception is logged and not rethrown, so the result stays False.
            Call LogWrite("基盤削除", MethodBase.GetCurrentMethod().Name, ex)   ' 発生元の関数名をメッセージの先頭に加え、呼び戻しスタックに送る
        Finally
            If read_基様式選択表 IsNot Nothing Then read_基様式選択表.Dispose()
            If read_基盤有無表 IsNot Nothing Then read_基盤有無表.Dispose()
        End Try

        ' A missing row is written to the text log with the year shown as four digits, and the
        ' result is forced to False.
        If String.IsNullOrEmpty(strErrMsg) = False Then
            cm.LogWrite(String.Format("{0} {1}", MethodBase.GetCurrentMethod().Name, strErrMsg))   'メッセージがある場合
            ValidateTotalCount = False
        End If

        Return ValidateTotalCount

    End Function

    ''' <summary>    エラー情報のログ出力
    ''' </summary>
    ''' <param name="ClassName">呼び出し元クラス</param>
    ''' <param name="FunctionName">呼び出し元メソッド</param>
    ''' <param name="ex">例外情報</param>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        ' Writes one log line with the client IP, browser name and version, session ID, user, and
        ' the class, method, source and message of the exception.
        Dim strIpAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim strBrowser As String = Request.Browser.Browser + Request.Browser.Version
        Dim strSessionId As String = String.Empty
        Dim strGetUserName = guserid
        Dim strFormatCode As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        ' guserid is replaced by Session("USERID") only when guserid is an empty string and the
        ' session holds that key.
        If String.Empty.Equals(strGetUserName) AndAlso Not Session("USERID") Is Nothing Then
            strGetUserName = Session("USERID")
        End If

        ' The session ID stays empty when there is no session.
        If Not Session Is Nothing Then
            strSessionId = Session.SessionID
        End If

        cm.LogWrite(String.Format(strFormatCode, strIpAddress, strBrowser, strSessionId, strGetUserName, ClassName, FunctionName, ex.Source, ex.Message))

    End Sub

    ''' <summary>
    ''' Returns 1 when KLSYSLOCK holds a CHKIB = 1 lock for this prefecture and the login user's HCD
    ''' whose year is not earlier than gﾈﾝﾄﾞ; otherwise 0. It uses its own connection, made through
    ''' ConnectKyo.
    ''' </summary>
    Protected Function SysLock_Get() As Integer

        ' 戻り値
        '   0:ロックなし
        '   1:ロック中

        ' 変数
        Dim db As New OdbcDbIf
        Dim rs As OdbcDataReader = Nothing
        Dim sqlstr As String = ""
        Dim strIBYM As String = ""

        ' 処理
        SysLock_Get = 0
        ' Any failure in the lookup returns 1, so an error counts as locked and Prs_ボタンCtrl hides
        ' both action buttons.
        Try
            '1. データベース接続
            db.ConnectKyo("klkyo", "kokuho", "YOUR_DB_PASSWORD", -1)

            '2.SQL生成
            sqlstr = ""
            sqlstr += " select"
            sqlstr += " CHKIB_YM"
            sqlstr += " from KLSYSLOCK"
            sqlstr += " where CHKIB = 1"
            sqlstr += "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' The insurer comes from KLUSER for the login ID, with single quotes doubled so the ID
            ' stays inside the SQL literal.
            sqlstr += "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            sqlstr += ";"

            '3.対象のデータを検索する
            rs = db.ExecuteSql2(sqlstr, -1)

            ' Only the first matching lock row is read; no row means unlocked.
            If rs.HasRows Then
                rs.Read()

                If IsDBNull(rs("CHKIB_YM")) = False Then
                    ' "/01/01" is appended to CHKIB_YM. Example: CHKIB_YM 2019 gives 2019/01/01,
                    ' which is locked for gﾈﾝﾄﾞ 2019/01/01 but not for 2020/01/01. A NULL, or text
                    ' that does not form a date after the suffix, counts as unlocked.
                    strIBYM = rs("CHKIB_YM") & "/01/01"
                Else
                    strIBYM = ""
                End If

                If IsDate(strIBYM) = False Then
                    SysLock_Get = 0
                Else
                    If Date.Parse(strIBYM) >= gﾈﾝﾄﾞ Then
                        SysLock_Get = 1
                    Else
                        SysLock_Get = 0
                    End If
                End If

            Else
                SysLock_Get = 0
            End If

        Catch ex As Exception
            ' 異常終了時の処理
            SysLock_Get = 1
        Finally
            '終了処理
            If rs IsNot Nothing Then rs.Dispose()
            ' The local connection is disposed and then disconnected whatever the outcome.
            db.Dispose()
            db.Disconnect()

        End Try
    End Function

End Class
