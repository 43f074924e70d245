' Deletes the preschool-child per-capita data of one fiscal year for one prefecture and either the
' current insurer or every insurer marked SEL = 1. Page_Load restores the session parameters and a
' session-cached list of deletable forms, where each form pairs a checkbox ID with the tables it
' owns. 削除実行 deletes the checked forms' rows in one transaction through KBN削, commits, then
' recomputes 未就有無表 through UpdateMishuUmu and Exist, and after that resets 調状況Ｆ through
' UpdateCyouJyoukyou, KBKCL and ValidateTotalCount, all on the shared db connection. Checkbox
' ticks are kept in the session across the trip to 複数選択.aspx, and SysLock_Get can hide the
' destructive buttons.
Imports GALDATEC.ClsCommon
Imports System.Data.Odbc
Imports System.Drawing
Imports Microsoft.Reporting.WebForms
Imports Microsoft
Imports System.Web

Public Class 未就削除
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' 更新対象テーブルを管理する為の構造体
    ''' </summary>
    Private Structure ControlTargetTableInfo
        ''' <summary>
        ''' Must equal the ID of a CheckBox on this page, because every loop finds the control by
        ''' this ID and casts it to CheckBox; an unmatched ID leaves Nothing and the next property
        ''' access fails.
        ''' </summary>
        Public _Id As String
        Public _YoshikiName As String
        ''' <summary>
        ''' Each name is passed to KBN削 as the table to delete from, so each table must have 年度,
        ''' 都道府県番号 and 保険者番号 columns.
        ''' </summary>
        Public _TableNames As List(Of String)
        Public Sub New(Id As String, YoshikiName As String, TableNames As List(Of String))
            Me._Id = Id
            Me._YoshikiName = YoshikiName
            Me._TableNames = TableNames
        End Sub
    End Structure

    ''' <summary>
    ''' Maps a data table to the number of its FLGnn column in 未就有無表; UpdateMishuUmu writes 1 there
    ''' when the table still holds rows for the insurer.
    ''' </summary>
    Private Structure DefSettingFlag
        Public _TargetTable As String
        Public _FlgNo As Integer
        Public Sub New(TargetTable As String, FlagNo As Integer)
            Me._TargetTable = TargetTable
            Me._FlgNo = FlagNo
        End Sub
    End Structure

    ''' <summary>
    ''' A page object is created anew for each request, so these fields hold nothing until Page_Load
    ''' copies them from Session("Param").
    ''' </summary>
    Private guserid As String
    '登録済みの都道府県コードを保持
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    '登録済みの保険者コードを保持
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' Start date of the fiscal year; it is the year key in every delete, update and lock check on
    ''' this page.
    ''' </summary>
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer
    Private gklpara As String = ""
    Private gken As String = ""
    Private ggap As String = ""
    Private gopt1 As String = ""
    Private gopt3 As String = ""
    Private gLock As Integer = 0 'gOpt3=2連合会用
    Private gmenu As String
    Private gmenu1 As String
    Private gmenu2 As String
    Private gmenu3 As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Dim gchkkey As String
    Dim gupdchk(8) As String
    Private cm As New ClsCommon
    Private pm As ClsCommon.Param_Struct = Nothing
    ''' <summary>
    ''' Shared connection opened by DbOpen; KBN削, Exist, UpdateMishuUmu, UpdateCyouJyoukyou, KBKCL
    ''' and ValidateTotalCount all assume it is already open and inside the click's transaction
    ''' where one exists.
    ''' </summary>
    Private db As New OdbcDbIf
    ''' <summary>
    ''' Set only by DbOpen and cleared by DbClose, so the delete handler's Finally closes the
    ''' connection only when it was actually opened.
    ''' </summary>
    Dim ConFlg As Boolean = False
    ''' <summary>
    ''' 削除対象のテーブル一覧
    ''' </summary>
    Private DeleteTableInfoTbl As New List(Of ControlTargetTableInfo)
    ''' <summary>
    ''' Snapshot of checkbox ticks written to Session("CheckBoxStatus") before leaving for
    ''' 複数選択.aspx.
    ''' </summary>
    Private CheckBoxStatusTbl As New List(Of CheckBoxStatusInfo)
    ''' <summary>
    ''' Insurer-code ranges used in "HCD Between" filters; deletion and 未就有無表 use 1–887, while the
    ''' 調状況Ｆ reset uses only 1–299.
    ''' </summary>
    Private Const StHcd全 As Integer = 1
    Private Const EdHcd全 As Integer = 887

    Private Const StHcd市 As Integer = 1
    Private Const EdHcd市 As Integer = 299

    Private Const StHcd組 As Integer = 300
    Private Const EdHcd組 As Integer = 887

    Private Const cSystemTypeValue_shicyouson As String = "0"   '市町村
    Private Const cSystemTypeValue_todoufuken As String = "1"   '都道府県

    Private Structure CheckBoxStatusInfo
        Public _Id As String
        Public _Text As String
        Public _Checked As Boolean
        Public Sub New(Id As String, Text As String, Checked As Boolean)
            Me._Id = Id
            Me._Text = Text
            Me._Checked = Checked
        End Sub
    End Structure

    ''' <summary>
    ''' Runs on every request before the button and checkbox handlers, so the fields and the table
    ''' list are always loaded when a handler runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Session("Param") Is Nothing Then
            ' Response.Redirect ends the response here, so the code below never runs without a
            ' Param in the session.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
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

        '更新対象テーブル情報の取得
        If Session("UpdateTableInfoTbl") Is Nothing Then
            ' The form list is built once per session and reused afterwards; 終了 removes it, so
            ' edits to this list show up only after the session key is cleared.
            DeleteTableInfoTbl.Clear()
            ' The IDs Y繰入, Y02 and Y07 must match the checkboxes wired to SEL_CheckedChanged and
            ' the table names must match those in UpdateMishuUmu's flag list.
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y繰入", "繰入金額算出基礎表", New List(Of String) From {"繰入金額"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y02", "様式第２", New List(Of String) From {"様式2M"}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y07", "様式第７", New List(Of String) From {"様式7M"}))
            Session("UpdateTableInfoTbl") = DeleteTableInfoTbl
        Else
            DeleteTableInfoTbl = Session("UpdateTableInfoTbl")
        End If

        ' Initial display only; on postbacks the controls keep their values from view state.
        If Not IsPostBack Then

            '年度・都道府県・保険者
            NENDO.ReadOnly = True
            TCD.ReadOnly = True
            TNM.ReadOnly = True
            HNM.ReadOnly = True

            '年度
            If gﾈﾝﾄﾞ = "2019/01/01" Then
                NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
            Else
                NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            End If

            '都道府県コード・都道府県名称
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            ' TCD.Text is zero-padded, e.g. prefecture 1 becomes "01", and is placed unquoted into
            ' the condition "TCD = 01".
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")

            ' Three-digit padding, e.g. insurer 5 becomes "005".
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")

            '保険者名称
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & HCD.Text, "")

            Label1.Text = "調交　未就学児均等割データ削除"

            複保.Visible = False
            複数保険者.Visible = False
            ' gken "1" turns on the multi-insurer option and restores any ticks saved before the
            ' redirect to 複数選択.aspx.
            If gken.Equals("1") Then
                複保.Visible = True
                複保.AutoPostBack = True
                複数保険者.Visible = True
                ' Restoring comes before the 複保 check below, so a restored 複保 tick switches HCD
                ' and HNM to multi-insurer mode.
                LoadCheckBoxStatus()
            End If

            '確認メッセージ
            削除実行.OnClientClick = "return confirm('選択されている様式を削除しますか？');"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"

            ' In multi-insurer mode HNM holds "複数保険者処理", which also keeps HNM non-empty for the
            ' check in 状況有無_Click.
            If 複保.Checked = True Then
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If
        End If

        ' Called on every request, so button visibility and the delete button's enabled state are
        ' recomputed before any handler runs.
        Prs_ボタンCtrl()

    End Sub

    Private Sub Prs_ボタンCtrlOn()
        For Each Target As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct
            ' Each form checkbox is enabled and set to AutoPostBack, so every tick posts back and
            ' SEL_CheckedChanged can refresh the delete button.
            Dim TargetControl As CheckBox = DirectCast(Me.Page.FindControl(Target._Id), CheckBox)
            TargetControl.Enabled = True
            TargetControl.ForeColor = Color.Black
            TargetControl.AutoPostBack = True
        Next
    End Sub

    Private Sub Prs_ボタンCtrlOff()
        For Each Target As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct
            Dim TargetControl As CheckBox = DirectCast(Me.Page.FindControl(Target._Id), CheckBox)
            TargetControl.Enabled = True
            TargetControl.ForeColor = Color.Gray
        Next
    End Sub

    Private Sub Prs_ボタンCtrl()

        '共通の調制御
        Call Prs_ボタンCtrlOn()

        ' The 複数保険者 button is usable, and green, only while 複保 is ticked.
        If gken.Equals("1") Then
            複数保険者.Enabled = IIf(複保.Checked = True, True, False)
            複数保険者.ForeColor = IIf(複保.Checked = True, Color.Green, Color.Gray)
        End If

        削除実行.Visible = True
        状況有無.Visible = True
        ' For gopt3 "1" or "2", a lock from SysLock_Get hides both destructive buttons;
        ' SysLock_Get also returns 1 on any error, so a failed lock query hides them too.
        If gopt3 = "1" Or gopt3 = "2" Then
            If SysLock_Get() = 1 Then
                削除実行.Visible = False
                状況有無.Visible = False
            End If
        End If

        ' Runs last so the delete button reflects the ticks after the checkbox states above have
        ' been set.
        Call SetDelButtonStatus()
    End Sub

    Private Sub SetDelButtonStatus()

        ' Example: with Y02 ticked and the others clear, the loop stops at Y02, and 削除実行 becomes
        ' enabled and red; with nothing ticked it stays disabled and gray.
        Dim BeSelected As Boolean = False

        For Each TargetInfo As ControlTargetTableInfo In DeleteTableInfoTbl
            If DirectCast(Me.Page.FindControl(TargetInfo._Id), CheckBox).Checked = True Then
                BeSelected = True
                Exit For
            End If
        Next

        If BeSelected = True Then
            削除実行.Enabled = True
            削除実行.ForeColor = Color.Red
        Else
            削除実行.Enabled = False
            削除実行.ForeColor = Color.Gray
        End If

    End Sub

    '削除実行
    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click
        ' 0 limits the work to the session's insurer; 1 covers every insurer of the prefecture
        ' with SEL = 1.
        Dim 選択 As Integer = 0

        If 複保.Checked = True Then
            選択 = 1
        End If

        Dim CurrentMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        '削除実行対象のテーブルが存在する場合
        Try
            ' If the connection fails, DbOpen throws with its method name prefixed and control
            ' goes straight to the Catch below.
            Call DbOpen()
            '更新実行
            db.BeginTransaction()
            ' This block has an empty Finally, so any exception from KBN削 reaches the outer Catch,
            ' which rolls back every delete of this click.
            Try

                For Each TargetTbl As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct
                    If DirectCast(Me.Page.FindControl(TargetTbl._Id), CheckBox).Checked = True Then
                        For Each TableName As String In TargetTbl._TableNames
                            ' Always passes the full range 1–887, so in multi-insurer mode every
                            ' SEL = 1 insurer in that range loses the checked forms' rows.
                            Call KBN削(TableName, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 選択, StHcd全, EdHcd全)
                        Next
                    End If
                Next

            Finally
            End Try

            '途中にエラーが無いのであればcommit
            db.CommitTransaction()

            ' The following updates run after the commit, so their failure leaves the deletions in
            ' place and only logs which table was not updated.
            Dim ErrMessage As String = String.Empty
            '未就有無表を更新
            If Not UpdateMishuUmu(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 選択) Then
                ErrMessage = "未就有無表テーブルは更新されませんでした。"
            '調状況Ｆのステータスを修正
            ElseIf Not UpdateCyouJyoukyou(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, 選択, StHcd市, EdHcd市) Then
                ' Reached only when UpdateMishuUmu succeeded; the progress reset covers only
                ' insurer codes 1–299.
                ErrMessage = "調状況Ｆテーブルは更新されませんでした。"
            End If

            If String.IsNullOrEmpty(ErrMessage) Then
                ' The operation log row is written only when both updates succeed.
                cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "未就学児", "削除処理（一括）", "")
                JMsgBox("調交 未就学児均等割", "削除しました。")
            Else
                cm.LogWrite(String.Format("{0} {1}", CurrentMethodName, ErrMessage))
                JMsgBox("調交 未就学児均等割", "削除は行えませんでした。")
            End If

        Catch ex As Exception
            ' Undoes any deletes not yet committed; exceptions from the later updates also arrive
            ' here, after the commit.
            db.RollbackTransaction()
            LogWrite("未就削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox("調交 未就学児均等割", "未就学児均等割データの削除に失敗しました。")
        Finally
            If ConFlg = True Then
                Call DbClose()
            End If

        End Try
    End Sub

    '全選択
    Protected Sub 全選択_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 全選択.Click
        '全選択時にも会計年度以外に切り替えられちゃうからね
        Call Prs_ボタンCtrl()
        ' Only enabled checkboxes are ticked, and Prs_ボタンCtrl runs first so the enabled states are
        ' current.
        For Each Target As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct
            Dim TargetControl As CheckBox = DirectCast(Me.Page.FindControl(Target._Id), CheckBox)
            If TargetControl.Enabled = True Then
                TargetControl.Checked = True
            End If
        Next

        Call SetDelButtonStatus()
    End Sub

    '全解除
    Protected Sub 全解除_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 全解除.Click
        ' Clears every form checkbox whether or not it is enabled, and then disables the delete
        ' button through SetDelButtonStatus.
        For Each Target As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct
            Dim TargetControl As CheckBox = DirectCast(Me.Page.FindControl(Target._Id), CheckBox)
            TargetControl.Checked = False
        Next

        Call SetDelButtonStatus()

    End Sub

    '複数保険者
    Protected Sub 複数保険者_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 複数保険者.Click

        '現在のチェック状況を保存
        Call SaveCheckBoxStatus()

        ' Ticks are saved first so that LoadCheckBoxStatus can restore them the next time this
        ' page loads with gken "1"; gmenu records this page and gmenu1–3 are cleared in the
        ' session Param.
        pm.gmenu = "未就削除.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""

        Session("Param") = pm

        Response.Redirect("複数選択.aspx")

    End Sub

    '状況有無
    Protected Sub 状況有無_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 状況有無.Click
        ' These locals hide the page fields, so this handler uses its own connection and not the
        ' one managed by DbOpen and DbClose.
        Dim cm As New ClsCommon
        Dim db As New OdbcDbIf
        Dim SQL As String = ""

        ' HNM is empty only when no insurer name was found; multi-insurer mode fills it with
        ' "複数保険者処理".
        If HNM.Text = "" Then
            JMsgBox("調交 未就学児", "削除を行う保険者を選択して下さい。")
            Exit Sub
        End If

        Dim 選択 As Integer = IIf(複保.Checked = True, 1, 0)

        Try
            db.Connect("kokuho", "kokuho", "<DB_PASSWORD>")
            'デフォルトは調状県Ｆの状況を初期化
            SQL = ""
            ' Removes the year's DIV 'M' progress rows; BETWEEN with the same value at both ends
            ' matches that year start exactly, and the date is turned into text by string
            ' concatenation.
            SQL &= " DELETE FROM 調状況Ｆ as tb1"
            SQL &= "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            If 選択 = 0 Then
                SQL &= "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                ' In multi-insurer mode, rows are kept or removed by the SEL flag of the matching
                ' 保険者マスタ row rather than by a single HCD.
                SQL &= "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            SQL &= "    AND tb1.div = 'M'"
            SQL &= "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            SQL &= "                      AND '" & gﾈﾝﾄﾞ & "'"
            db.ExecuteSql5(SQL)
            SQL = ""
            ' Removes the year's 未就有無表 rows for the same insurers; this table has no DIV filter.
            SQL &= " DELETE FROM 未就有無表 as tb1"
            SQL &= "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            If 選択 = 0 Then
                SQL &= "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                SQL &= "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            SQL &= "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            SQL &= "                      AND '" & gﾈﾝﾄﾞ & "'"
            db.ExecuteSql5(SQL)

            cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "未就学児", "削除処理（一括）進行状況", "")

            JMsgBox("調交 未就学児", "進行状況をクリアしました。")

        Catch ex As Exception
            ' JMsgBox strips quotes and line breaks, so any exception text can be shown in the
            ' alert.
            JMsgBox("調交 未就学児 エラー", ex.Message)
        Finally
            ' Runs on success and on failure, so this handler's connection is always released.
            db.Dispose()
            db.Disconnect()
        End Try

    End Sub

    '終了
    Protected Sub 終了_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 終了.Click
        ' Dropping both keys makes the next visit rebuild the form list and start with no restored
        ' ticks.
        Session.Remove("CheckBoxStatus")
        Session.Remove("UpdateTableInfoTbl")
        Response.Redirect("補助MENU.aspx")
    End Sub

    ''' <summary>
    ''' One handler for the three form checkboxes; it only refreshes the delete button's enabled
    ''' state.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles Y繰入.CheckedChanged,
                                                                             Y02.CheckedChanged,
                                                                             Y07.CheckedChanged
        Call SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' The IIf lines and the If block set the same enabled state and color; the If block also
    ''' switches HCD and HNM between multi-insurer mode and the session's insurer.
    ''' </summary>
    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged
        Me.複数保険者.Enabled = IIf(複保.Checked = True, True, False)
        Me.複数保険者.ForeColor = IIf(複保.Checked = True, Color.Green, Color.Gray)
        If 複保.Checked Then
            Me.複数保険者.Enabled = True
            Me.複数保険者.ForeColor = Color.Green
            Me.HCD.Text = ""
            Me.HNM.Text = "複数保険者処理"
        Else
            Me.複数保険者.Enabled = False
            Me.複数保険者.ForeColor = Color.Gray
            Me.HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' When leaving multi-insurer mode, the insurer name is looked up again from 保険者マスタ
            ' using the padded code, e.g. "HCD = 005".
            Me.HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & HCD.Text, "")
        End If
    End Sub

    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub

    ''' <summary>
    ''' Saves ID, text and tick of each form checkbox, plus 複保 when gken is "1", so multi-insurer
    ''' mode comes back together with the ticks.
    ''' </summary>
    Private Sub SaveCheckBoxStatus()

        Dim Current As CheckBoxStatusInfo

        CheckBoxStatusTbl.Clear()
        For Each Target As ControlTargetTableInfo In DeleteTableInfoTbl
            Dim TargetControl As CheckBox = DirectCast(Me.Page.FindControl(Target._Id), CheckBox)
            Current = New CheckBoxStatusInfo(TargetControl.ID, TargetControl.Text, TargetControl.Checked)

            CheckBoxStatusTbl.Add(Current)
        Next

        If gken.Equals("1") Then
            '複数保険者の場合は複保保険者チェックボックスの状態を保持
            Current = New CheckBoxStatusInfo(複保.ID, 複保.Text, 複保.Checked)
            CheckBoxStatusTbl.Add(Current)
        End If

        Session("CheckBoxStatus") = CheckBoxStatusTbl

    End Sub

    ''' <summary>
    ''' Only the Checked values are applied; each saved ID must still name a CheckBox on the page.
    ''' </summary>
    Private Sub LoadCheckBoxStatus()

        If Session("CheckBoxStatus") IsNot Nothing Then
            CheckBoxStatusTbl.Clear()
            ' The page field now refers to the list held in the session.
            CheckBoxStatusTbl = Session("CheckBoxStatus")

            For Each TargetInfo As CheckBoxStatusInfo In CheckBoxStatusTbl
                DirectCast(Me.Page.FindControl(TargetInfo._Id), CheckBox).Checked = TargetInfo._Checked
            Next
        End If
    End Sub

    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and both kinds of quote are removed from the message so it fits inside the
        ' single-quoted JavaScript literal; the title is inserted as it is and must not contain a
        ' single quote.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' The title is also the script key, so a second call with the same title during one
        ' request does not register another alert.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub

    ''' <summary>
    ''' Returns True or throws; the thrown message starts with "DbOpen" and keeps the original
    ''' exception as its inner exception.
    ''' </summary>
    Private Function DbOpen() As Boolean
        DbOpen = False
        Try
            db.Connect("kokuho", "kokuho", "<DB_PASSWORD>")
            ConFlg = True
            DbOpen = True
        Catch ex As Exception
            Throw New Exception(String.Format("{0} {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), ex)
        End Try
    End Function

    ''' <summary>
    ''' Clears ConFlg only after Disconnect and Dispose succeed; any failure is rethrown prefixed
    ''' with "DbClose".
    ''' </summary>
    Private Function DbClose() As Boolean
        DbClose = False
        Try
            db.Disconnect()
            db.Dispose()
            ConFlg = False
            DbClose = True
        Catch ex As Exception
            Throw New Exception(String.Format("{0} {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message), ex)
        End Try
    End Function

    ''################################################################################################
    ''関数名 KBN削(データテーブル削除)
    ''機能   引渡されたテーブルからレコードを削除
    ''返り値 True=成功,False=失敗
    ''機能説明
    ''1.全員、単数の削除一括削除に使用する
    ''2.支庁、市町村等の区分コードは作動区分により制御する
    ''3.連合会の場合は保険者マスタから検索し該当テーブルを全て削除する
    ''################################################################################################
    Private Function KBN削(
            gTBL As String,
            gNENDO As Date,
            gTCD As Integer,
            gHCD As Integer,
            gSEL As Integer,
            gSHCD As Integer,
            gEHCD As Integer
        ) As Boolean
        ' First selects the target insurers, then for each one deletes that insurer's rows for the
        ' year from gTBL; it returns True or throws after logging.
        Dim dr As OdbcDataReader = Nothing
        Dim IsSuccess As Boolean = False
        Dim sb As New System.Text.StringBuilder
        Dim sb2 As New System.Text.StringBuilder

        sb.Append("Select TCD, HCD From 保険者マスタ")
        ' Example: gTCD 13, gSEL 0, gHCD 5, range 1–887 gives "Select TCD, HCD From 保険者マスタ Where
        ' TCD = 13 And HCD = 5 And HCD Between 1 And 887 Order By HCD;".
        sb.Append(String.Format(" Where TCD = {0}", gTCD))
        If gSEL = 0 Then
            sb.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            sb.Append(" And SEL = 1")
        End If
        ' An insurer code from 900 to 998 drops the range filter, so the query matches by TCD and
        ' HCD or SEL alone.
        If (gHCD >= 900) And (gHCD <= 998) Then
        Else
            sb.Append(String.Format(" And HCD Between {0} And {1}", gSHCD, gEHCD))
        End If
        sb.Append(" Order By HCD")
        sb.Append(";")

        Try
            dr = db.ExecuteSql2(sb.ToString())
            While dr.Read()
                sb2.Clear()
                sb2.Append(String.Format("Delete From {0}", gTBL))
                ' The Date parameter is formatted into the quoted 年度 literal by String.Format, and
                ' TCD and HCD come from the current master row.
                sb2.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gNENDO, dr("TCD"), dr("HCD")))
                sb2.Append(";")
                ' Each delete's reader is disposed at once, so only the master-list reader stays
                ' open while the loop runs.
                db.ExecuteSql2(sb2.ToString()).Dispose()
            End While
            dr.Dispose()
            IsSuccess = True
        Catch ex As Exception
            LogWrite("未就削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex

        Finally

        End Try

        Return IsSuccess

    End Function
    ''' <summary>
    ''' Runs "SELECT pData FROM pTable [WHERE pCond];" on the shared connection. With pKbn 1 it
    ''' returns True when rows exist; with any other pKbn the result is reversed, e.g. pKbn 0 and no
    ''' rows gives True.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, Optional ByVal pCond As String = "") As Boolean
        'データの有無をチェックする
        '################################################################################################
        '関数名 Exist(データありなし)
        '機能　引渡されたテーブルにて該当データのあるなしをチェックします
        '戻り値　True=該当データ有,False=該当データ無
        '################################################################################################
        Exist = False
        Dim MethodName As String
        Dim SQL As String = ""
        Dim dr As OdbcDataReader

        MethodName = System.Reflection.MethodBase.GetCurrentMethod().Name

        SQL = ""
        SQL = "SELECT " & pData & " FROM " & pTable
        If pCond <> "" Then
            SQL = SQL & " WHERE " & pCond
        End If
        SQL = SQL & ";"
        Try
            dr = db.ExecuteSql2(SQL)

            If dr.HasRows = True Then
                If pKbn = 1 Then
                    Exist = True
                Else
                    Exist = False
                End If
            Else
                If pKbn = 1 Then
                    Exist = False
                Else
                    Exist = True
                End If
            End If
            dr.Dispose()
        Catch ex As Exception
            LogWrite("未就削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            ' Errors are logged and rethrown with the method name prefixed, so a failed check
            ' stops the caller rather than reporting False.
            Throw New Exception(String.Format("{0} {1}", MethodName, ex.Message), ex)

        End Try

    End Function

    ''' <summary>
    ''' Adds KAZU years, months or days to a date given as yyyyMMdd or as a parseable date string;
    ''' e.g. "20190401", "2", "M" becomes 2019/04/01 moved two months to 2019/06/01.
    ''' </summary>
    Public Function HidukeWA(ByVal pDate As String, ByVal KAZU As String,
                             ByVal pYM As String) As Date
        Dim pDate1 As String = pDate
        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Try
            If pDate = "" Then
                HidukeWA = pDate1
                Exit Function
            End If
            ' Eight characters are read as yyyyMMdd and slashes are inserted; any other length
            ' goes to DateTime.Parse unchanged.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If

            Dim dtDate As DateTime = DateTime.Parse(pDate)

            ' pYM is compared case-sensitively; a value other than "Y", "M" or "D" returns the
            ' parsed date unchanged.
            If pYM = "Y" Then
                dtDate = dtDate.AddYears(KAZU)
            End If
            If pYM = "M" Then
                dtDate = dtDate.AddMonths(KAZU)
            End If
            If pYM = "D" Then
                dtDate = dtDate.AddDays(CInt(KAZU))
            End If

            ' The result passes through the current culture's string form and is converted back to
            ' Date on return.
            pDate1 = dtDate.ToString
            HidukeWA = pDate1

        Catch ex As Exception
            LogWrite("未就削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw New Exception(String.Format("{0} {1}", MethodName, ex.Message), ex)

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Rewrites the year's DIV 'M' progress row of each target insurer, keeping the first four
    ''' flags and keeping or zeroing the check, print, floppy and completion flags by
    ''' ValidateTotalCount. It relies on UpdateMishuUmu having already refreshed TOTAL.
    ''' </summary>
    Private Function UpdateCyouJyoukyou(ByVal gNENDO As Date,
                                  ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gFLG As Integer,
                                  ByVal gSEL As Integer,
                                  ByVal gSHCD As Integer,
                                  ByVal gEHCD As Integer) As Boolean

        Dim dr As OdbcDataReader = Nothing
        Dim dr2 As OdbcDataReader = Nothing
        Dim IsSuccess As Boolean = False

        Dim sbSql As New System.Text.StringBuilder
        Dim sbSql2 As New System.Text.StringBuilder
        Dim sbSql3 As New System.Text.StringBuilder
        Dim ErrMsgSb As String = String.Empty
        Dim TargetCount As Integer = 0
        Dim TargetInsCount As Integer = 0
        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' Reads gken from the session Param again; when it is "1", the prefecture-level rows are
        ' reset first through KBKCL.
        Dim pm As ClsCommon.Param_Struct = Session("Param")
        If pm.gken = "1" Then
            If KBKCL(gTCD, gNENDO) = False Then
                Return False
            End If
        End If

        sbSql.Append("Select TCD, HCD From 保険者マスタ")
        sbSql.Append(String.Format(" Where TCD = {0}", gTCD))
        If gSEL = 0 Then
            sbSql.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            sbSql.Append(" And SEL = 1")
        End If
        If (gHCD >= 900) And (gHCD <= 998) Then
        Else
            sbSql.Append(String.Format(" And HCD Between {0} And {1}", gSHCD, gEHCD))
        End If
        sbSql.Append(" Order By HCD")
        sbSql.Append(";")

        Try
            dr = db.ExecuteSql2(sbSql.ToString())

            While dr.Read()
                ' TargetCount and TargetInsCount count insurers and existing progress rows but do
                ' not affect the result.
                TargetCount += 1

                sbSql2.Clear()

                sbSql2.Append("Select * From 調状況Ｆ")
                sbSql2.Append(String.Format(" Where NENDO = '{0}' And TCD = {1}", gNENDO, dr("TCD")))
                ' Here HCD is compared as a quoted value, unlike TCD.
                sbSql2.Append(String.Format(" And HCD = '{0}'", dr("HCD")))
                sbSql2.Append(" And DIV ='M'")
                sbSql2.Append(";")
                dr2 = db.ExecuteSql2(sbSql2.ToString())

                If dr2.HasRows Then
                    ' Only the first matching progress row is used.
                    dr2.Read()

                    TargetInsCount += 1

                    '--------------------------
                    '総数チェック
                    '--------------------------
                    Dim ValidateErr As Boolean = ValidateTotalCount(dr2("NENDO"), dr2("TCD"), dr2("HCD"))

                    ' ValidateErr is True when the totals match, so the existing flags are carried
                    ' over; when it is False the four flags are set to 0.
                    sbSql3.Clear()
                    sbSql3.Append("Update 調状況Ｆ SET")
                    sbSql3.Append(String.Format(" 選択Ｆ = {0}, 前処理Ｆ = {1}, 画面Ｆ={2}, 更新Ｆ = {3}", dr2("選択Ｆ"), dr2("前処理Ｆ"), dr2("画面Ｆ"), dr2("更新Ｆ")))
                    If ValidateErr Then
                        'チェックOKならチェックデータを引き継ぐ
                        sbSql3.Append(String.Format(", ﾁｪｯｸＦ = {0}, 印刷Ｆ = {1}, ﾌﾛｯﾋﾟｨＦ = {2}, 完了Ｆ = {3}", dr2("ﾁｪｯｸＦ"), dr2("印刷Ｆ"), dr2("ﾌﾛｯﾋﾟｨＦ"), dr2("完了Ｆ")))
                    Else
                        'チェックNGならチェックデータ初期値
                        sbSql3.Append(", ﾁｪｯｸＦ = 0, 印刷Ｆ = 0, ﾌﾛｯﾋﾟｨＦ = 0, 完了Ｆ = 0")
                    End If
                    sbSql3.Append(String.Format(", ﾁｪｯｸ未Ｆ = {0}, 集計Ｆ = {1}", dr2("ﾁｪｯｸ未Ｆ"), dr2("集計Ｆ")))
                    ' Check, print and report dates and times are always cleared, whichever branch
                    ' was taken.
                    sbSql3.Append(", ﾁｪｯｸ日付 = Null, ﾁｪｯｸ時間 = Null, 印刷日付 = Null, 印刷時間 = Null")
                    sbSql3.Append(", 報告日付 = Null, 報告時間 = Null")
                    sbSql3.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And DIV = '{3}'", dr2("NENDO"), dr2("TCD"), dr2("HCD"), dr2("DIV")))
                    sbSql3.Append(";")
                    ' On a mismatch, the year's successful-report log rows for 未就学児 are removed in
                    ' the same batch; that delete is filtered by year, 業務 and 動作内容 only.
                    If ValidateErr = False Then
                        sbSql3.Append("Delete From 調log情報 Where NENDO1 ='" & gNENDO & "' And 業務 = '未就学児' And 動作内容 = '県への報告（成功）';")
                    End If
                    db.ExecuteSql(sbSql3.ToString())
                End If
                dr2.Dispose()

            End While
            dr.Dispose()

            ' ErrMsgSb is never filled here, so success is reported whenever the loop ends without
            ' an exception.
            If String.IsNullOrEmpty(ErrMsgSb) = True Then
                IsSuccess = True
            Else
                cm.LogWrite(String.Format("{0} {1}", MethodName, ErrMsgSb))
            End If

        Catch ex As Exception
            LogWrite("未就削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        Finally

        End Try

        Return IsSuccess

    End Function
    ''' <summary>
    ''' Resets the year's DIV 'M' row in 調状県Ｆ for the prefecture's HCD = 0 master row and inserts an
    ''' all-zero row when ExecuteSql5 returns 0 for the update. It returns True or throws after
    ''' logging.
    ''' </summary>
    Private Function KBKCL(ByVal gTCD As Integer, ByVal gNENDO As Date) As Boolean
        Dim SQL As String = ""
        Dim dr As OdbcDataReader = Nothing
        Dim cm As New ClsCommon
        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        Try

            SQL = ""
            SQL &= " SELECT * FROM 保険者マスタ"
            SQL &= "  WHERE TCD=" & gTCD & " AND HCD=0"
            dr = db.ExecuteSql2(SQL)
            If dr.HasRows Then
                While dr.Read
                    SQL = ""
                    SQL &= "UPDATE 調状県Ｆ"
                    SQL &= "   SET 保険者Ｆ = 0"
                    SQL &= "      ,ﾁｪｯｸＦ   = 0"
                    SQL &= "      ,集計Ｆ   = 0"
                    SQL &= "      ,印刷Ｆ   = 0"
                    SQL &= "      ,ﾌﾛｯﾋﾟｨＦ = 0"
                    SQL &= "      ,完了Ｆ   = 0"
                    SQL &= "      ,ﾁｪｯｸ日付 = Null"
                    SQL &= "      ,ﾁｪｯｸ時間 = Null"
                    SQL &= "      ,印刷日付 = Null"
                    SQL &= "      ,印刷時間 = Null"
                    SQL &= " WHERE NENDO = '" & gNENDO & "'"
                    SQL &= "   AND TCD  = " & dr("TCD")
                    SQL &= "   AND HCD  = " & dr("HCD")
                    SQL &= "   AND DIV  = 'M'"
                    ' An UPDATE followed by an INSERT when it returns 0 leaves exactly one zeroed
                    ' row per year, TCD and HCD, whether or not one existed before.
                    If db.ExecuteSql5(SQL) = 0 Then
                        SQL = ""
                        SQL &= "INSERT INTO 調状県Ｆ"
                        SQL &= "  ("
                        SQL &= "   NENDO"
                        SQL &= "  ,TCD"
                        SQL &= "  ,HCD"
                        SQL &= "  ,DIV"
                        SQL &= "  ,保険者Ｆ"
                        SQL &= "  ,ﾁｪｯｸＦ"
                        SQL &= "  ,集計Ｆ"
                        SQL &= "  ,印刷Ｆ"
                        SQL &= "  ,ﾌﾛｯﾋﾟｨＦ"
                        SQL &= "  ,完了Ｆ"
                        SQL &= "  ,ﾁｪｯｸ日付"
                        SQL &= "  ,ﾁｪｯｸ時間"
                        SQL &= "  ,印刷日付"
                        SQL &= "  ,印刷時間"
                        SQL &= ") Values  ("
                        SQL &= "'" & gNENDO & "'"
                        SQL &= "," & dr("TCD")
                        SQL &= "," & dr("HCD")
                        SQL &= ",'M'"
                        SQL &= ",0"
                        SQL &= ",0"
                        SQL &= ",0"
                        SQL &= ",0"
                        SQL &= ",0"
                        SQL &= ",0"
                        SQL &= ",Null"
                        SQL &= ",Null"
                        SQL &= ",Null"
                        SQL &= ",Null"
                        SQL &= ")"
                        db.ExecuteSql5(SQL)
                    End If
                End While
            End If
            dr.Dispose()

        Catch ex As Exception
            LogWrite("未就削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex

        Finally

        End Try
        Return True

    End Function

    ''' <summary>
    ''' For each target insurer's existing 未就有無表 row, sets one flag per form to 1 when its table
    ''' still has rows, zeroes the unused flags and stores the count in TOTAL. Errors are logged and
    ''' give False, so a failure here does not throw.
    ''' </summary>
    Public Function UpdateMishuUmu(ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal g選択 As Integer) As Boolean
        '################################################################################################
        '関数名 UpdateMishuUmu(処理状況更新)
        '機能   未就学児の処理状況を更新する
        '返り値 True=成功,False=失敗
        '機能説明
        '1.引渡された保険者の未就有無表を更新
        '################################################################################################
        Dim sb As New System.Text.StringBuilder
        Dim dr1 As OdbcDataReader = Nothing
        Dim dr2 As OdbcDataReader = Nothing
        Dim cm As New ClsCommon

        Dim m未就削除_ErrorMessage As String = String.Empty
        Dim arrDefSettingFlag As New List(Of DefSettingFlag)

        ' The flag numbers 1–3 here go with the unused-flag loop below, which starts at 4; adding
        ' a fourth form means moving that start.
        arrDefSettingFlag.Add(New DefSettingFlag("繰入金額", 1))
        arrDefSettingFlag.Add(New DefSettingFlag("様式2M", 2))
        arrDefSettingFlag.Add(New DefSettingFlag("様式7M", 3))

        UpdateMishuUmu = False
        Try
            '指定保険者の保険者マスタ情報抽出
            sb.Append("Select TCD, HCD From 保険者マスタ")
            sb.Append(String.Format(" Where TCD = {0}", gTCD))
            If g選択 = 0 Then
                sb.Append(String.Format(" And HCD = {0}", gHCD))
            Else
                ' Multi-insurer mode always uses the full range 1–887, unlike KBN削 it has no
                ' exception for codes 900–998.
                sb.Append(String.Format(" And SEL = 1 And HCD Between {0} And {1}", StHcd全, EdHcd全))
            End If
            sb.Append(" Order By HCD")
            sb.Append(";")
            dr1 = db.ExecuteSql2(sb.ToString())
            If dr1.HasRows Then
                While dr1.Read()
                    sb.Clear()
                    sb.Append("SELECT * FROM 未就有無表 as t1")
                    sb.Append(String.Format(" WHERE t1.NENDO = '{0}' AND t1.TCD = {1} AND t1.HCD = {2}", gNENDO, gTCD, dr1("HCD")))
                    sb.Append(";")
                    dr2 = db.ExecuteSql2(sb.ToString())
                    ' Rows missing from 未就有無表 are not created here; such insurers are skipped.
                    If dr2.HasRows Then
                        While dr2.Read
                            Dim TotalCount As Integer = 0

                            sb.Clear()
                            sb.Append("UPDATE 未就有無表 SET")
                            sb.Append(String.Format(" NENDO='{0}', TCD={1}, HCD={2}", gNENDO, dr2("TCD"), dr2("HCD")))
                            For Each TargetDef As DefSettingFlag In arrDefSettingFlag
                                ' PadLeft gives two digits, e.g. flag number 1 becomes column
                                ' FLG01.
                                sb.Append(String.Format(", FLG{0} = ", TargetDef._FlgNo.ToString.PadLeft(2, "0")))
                                ' Example: if only 様式7M still has rows, the statement sets FLG01 =
                                ' 0, FLG02 = 0, FLG03 = 1 and TOTAL = 1.
                                If Exist(1, TargetDef._TargetTable, "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gNENDO, dr2("TCD"), dr2("HCD"))) = True Then
                                    sb.Append("1")
                                    TotalCount += 1
                                Else
                                    sb.Append("0")
                                End If
                            Next
                            '残りの使用していない項目を0で初期化しておく
                            For i As Integer = 4 To 50
                                ' Zeroes FLG04 through FLG50 so that no value from an older run is
                                ' left in those columns.
                                sb.Append(String.Format(", FLG{0} = 0", i.ToString.PadLeft(2, "0")))
                            Next
                            sb.Append(String.Format(", TOTAL = {0}", TotalCount.ToString))
                            sb.Append(String.Format(" WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2}", gNENDO, dr2("TCD"), dr2("HCD")))
                            sb.Append(";")
                            db.ExecuteSql5(sb.ToString())
                        End While
                    End If
                    dr2.Dispose()
                End While
                dr1.Dispose()
            End If

            If String.IsNullOrEmpty(m未就削除_ErrorMessage) Then
                UpdateMishuUmu = True
            End If
        Catch ex As Exception
            LogWrite("未就削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        Finally
        End Try
        Return UpdateMishuUmu
    End Function

    ''' <summary>
    ''' Returns True only when 未就有無表.TOTAL equals 未様式選択表.様式合計 for the same year, prefecture and
    ''' insurer; e.g. TOTAL 2 and 様式合計 2 give True, 1 and 2 give False.
    ''' </summary>
    Private Function ValidateTotalCount(ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer) As Boolean
        Dim m未就察入_SelectSQL As String = String.Empty
        Dim m未様選択_SelectSQL As String = String.Empty

        Dim dr1 As OdbcDataReader = Nothing
        Dim dr2 As OdbcDataReader = Nothing

        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        Dim ErrorMessage As String = String.Empty

        ValidateTotalCount = False

        Try

            m未就察入_SelectSQL = String.Format("SELECT * FROM 未就有無表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
            m未様選択_SelectSQL = String.Format("SELECT * FROM 未様式選択表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)

            dr1 = db.ExecuteSql2(m未就察入_SelectSQL)
            ' Only the first row of each table is compared.
            If dr1.HasRows Then
                dr1.Read()
                dr2 = db.ExecuteSql2(m未様選択_SelectSQL)
                If dr2.HasRows Then
                    dr2.Read()
                    If dr1("TOTAL") = dr2("様式合計") Then
                        ValidateTotalCount = True
                    End If
                Else
                    ' A missing row in either table is written to the log file below and counts as
                    ' a mismatch.
                    ErrorMessage = String.Format("未様式選択表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
                End If
            Else
                ErrorMessage = String.Format("未就有無表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
            End If

        Catch ex As Exception
            ' An exception is logged and the function returns False, so the caller resets the
            ' flags instead of stopping.
            LogWrite("未就削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        Finally
            If dr2 IsNot Nothing Then dr2.Dispose()
            If dr1 IsNot Nothing Then dr1.Dispose()
        End Try

        'エラーがある場合はファイル出力
        If String.IsNullOrEmpty(ErrorMessage) = False Then
            cm.LogWrite(String.Format("{0} {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorMessage))
            ValidateTotalCount = False
        End If

    End Function

    ''' <summary>
    ''' Writes one log line with client IP, browser name and version, session ID, user,
    ''' class_function, exception source and message.
    ''' </summary>
    Private Overloads Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim UserIp As String = HttpContext.Current.Request.UserHostAddress  'ユーザーアドレス
        Dim Browser As String = Request.Browser.Browser + Request.Browser.Version   'ブラウザ名
        Dim SessionId As String = String.Empty  'セッションID
        Dim UserId As String = guserid

        ' Falls back to Session("USERID") only when guserid is exactly an empty string, not when
        ' it is Nothing.
        If String.Empty.Equals(UserId) = True AndAlso Session("USERID") IsNot Nothing Then
            UserId = Session("USERID")
        End If
        If Session IsNot Nothing Then
            SessionId = Session.SessionID
        End If

        Dim LogFormat = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        cm.LogWrite(String.Format(LogFormat, UserIp, Browser, SessionId, UserId, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub

    ''' <summary>
    ''' Returns 1 when KLSYSLOCK has a ELNORIX = 1 row for this prefecture and the user's HCD whose
    ''' date is not before gﾈﾝﾄﾞ, otherwise 0. It opens its own connection to the klkyo database.
    ''' </summary>
    Protected Function SysLock_Get() As Integer
        Dim db As New OdbcDbIf
        Dim dr As OdbcDataReader = Nothing
        Dim SQL As String = ""
        Dim ELNORIX_YM As String = ""

        SysLock_Get = 0
        Try
            ' Uses ConnectKyo against a separate database, so the lock check does not use the
            ' page's shared connection or transaction.
            db.ConnectKyo("klkyo", "kokuho", "<DB_PASSWORD>")
            SQL = ""
            SQL &= " select"
            SQL &= " ELNORIX_YM"
            SQL &= " from KLSYSLOCK"
            SQL &= " where ELNORIX = 1"
            SQL &= "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Single quotes in the user ID are doubled before it is placed in the quoted literal.
            SQL &= "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            SQL &= ";"
            dr = db.ExecuteSql2(SQL)
            If dr.HasRows Then
                ' Only the first matching lock row is read.
                dr.Read()
                If IsDBNull(dr("ELNORIX_YM")) = False Then
                    ELNORIX_YM = dr("ELNORIX_YM") & "/01/01"
                Else
                    ELNORIX_YM = ""
                End If
                If IsDate(ELNORIX_YM) = False Then
                    SysLock_Get = 0
                Else
                    ' Example: a ELNORIX_YM of 2020 becomes 2020/01/01. That date is on or after a
                    ' year start of 2019/04/01, so the page is locked. A null or unparsable value
                    ' means not locked.
                    If Date.Parse(ELNORIX_YM) >= gﾈﾝﾄﾞ Then
                        SysLock_Get = 1
                    Else
                        SysLock_Get = 0
                    End If
                End If
            Else
                SysLock_Get = 0
            End If

        Catch ex As Exception
            ' Any failure while checking the lock returns 1, which Prs_ボタンCtrl treats as locked
            ' and hides both destructive buttons.
            SysLock_Get = 1
        Finally
            ' The reader is disposed first and the connection is released last, on every path.
            If dr IsNot Nothing Then dr.Dispose()
            db.Dispose()
            db.Disconnect()
        End Try

    End Function


End Class
