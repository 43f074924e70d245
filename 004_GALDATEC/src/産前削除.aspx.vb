' Implements an ASP.NET page that deletes the selected 産前産後 form data for one insurer, or for
' every insurer flagged SEL = 1, and then refreshes the presence table and progress flags that
' depend on that data. Page_Load restores the session parameters and the list of deletable forms,
' each of which ties a page checkbox ID to the tables it clears. Prs_ボタンCtrl and
' SetDelButtonStatus then decide which buttons show and whether deletion is allowed. 削除実行_Click
' deletes through KBN削 inside one transaction and commits. Only after that does it call
' UpdateSanhuUmu and then UpdateCyouJyoukyou, whose check relies on the TOTAL that UpdateSanhuUmu
' has just recomputed. Checkbox state survives the round trip to 複数選択.aspx through the session.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.Odbc
Imports System.Drawing
Imports System.Reflection
Imports System.Text
Imports System.Web.UI.Page
Imports System.Web.Services


Public Class 産前削除
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These g-prefixed fields are refilled from the session Param_Struct on every request in
    ''' Page_Load, because a new page instance is created for each request and keeps nothing between
    ''' postbacks.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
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
    ''' db is the page-level connection used by KBN削, Exist, UpdateSanhuUmu, UpdateCyouJyoukyou,
    ''' KBKCL and ValidateTotalCount, so DbOpen must already have been called before any of them
    ''' runs. 状況有無_Click and SysLock_Get use their own local connections instead.
    ''' </summary>
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct
    Dim db As New OdbcDbIf
    ''' <summary>
    ''' Set only by a successful DbOpen and cleared by DbClose, so the Finally block in 削除実行_Click
    ''' closes the connection only when it was actually opened.
    ''' </summary>
    Dim ConFlg As Boolean = False
    ''' <summary>
    ''' One deletable form: _Id must equal the ID of a CheckBox on the page, because every loop over
    ''' the list resolves that ID with Page.FindControl and casts the result directly. _TableNames
    ''' lists the tables that KBN削 clears when that box is checked.
    ''' </summary>
    Private Structure ControlTargetTableInfo
        Dim _Id As String
        Dim _YoshikiName As String
        Dim _TableNames As List(Of String)

        Public Sub New(ByVal Id As String, ByVal YoshikiName As String, ByVal TableNames As List(Of String))
            Me._Id = Id
            Me._YoshikiName = YoshikiName
            Me._TableNames = TableNames
        End Sub
    End Structure

    ''' <summary>
    ''' Pairs a form table with the FLGnn column number that UpdateSanhuUmu writes into 産前有無表 to
    ''' record whether that table still has rows.
    ''' </summary>
    Private Structure DefSettingFlag
        Dim _TargetTable As String
        Dim _FlgNo As Integer

        Public Sub New(ByVal TargetTable As String, ByVal FlagNo As Integer)
            Me._TargetTable = TargetTable
            Me._FlgNo = FlagNo
        End Sub
    End Structure

    ''' <summary>
    ''' A snapshot of one checkbox, taken before redirecting to 複数選択.aspx and applied again on
    ''' return by LoadCheckBoxStatus.
    ''' </summary>
    Private Structure CheckBoxStatusInfo
        Dim _Id As String
        Dim _Text As String
        Dim _Checked As Boolean

        Public Sub New(ByVal Id As String, ByVal Text As String, ByVal Checked As Boolean)
            Me._Id = Id
            Me._Text = Text
            Me._Checked = Checked
        End Sub
    End Structure
    Dim DeleteTableInfoTbl As New List(Of ControlTargetTableInfo)
    Dim CheckBoxStatusTbl As New List(Of CheckBoxStatusInfo)

    ''' <summary>
    ''' These are inclusive HCD bounds used in BETWEEN clauses. The 全 range covers both the 市 range
    ''' (1 to 299) and the 組 range (300 to 887).
    ''' </summary>
    Const StHcd全 As Integer = 1
    Const EdHcd全 As Integer = 887
    Const StHcd市 As Integer = 1
    Const EdHcd市 As Integer = 299
    Const StHcd組 As Integer = 300
    Const EdHcd組 As Integer = 887

    Const cSystemTypeValue_shicyouson As String = "0"
    Const cSystemTypeValue_todoufuken As String = "1"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without a Param entry the user is sent to the login page. Response.Redirect ends the
        ' response, so the assignments below are not reached in that case.
        If Session("Param") Is Nothing Then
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

        ' The form list is built once per session and cached under "UpdateTableInfoTbl", and later
        ' postbacks reuse the cached list. 終了_Click removes the entry, so the next visit builds it
        ' again.
        If Session("UpdateTableInfoTbl") Is Nothing Then
            DeleteTableInfoTbl.Clear()
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y繰入", "繰入金額算出基礎表", New List(Of String)({"繰入金額S"})))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y02", "様式第２", New List(Of String)({"様式2S"})))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y07", "様式第７", New List(Of String)({"様式7S"})))
            Session("UpdateTableInfoTbl") = DeleteTableInfoTbl
        Else
            DeleteTableInfoTbl = DirectCast(Session("UpdateTableInfoTbl"), List(Of ControlTargetTableInfo))
        End If

        ' Labels and the confirm dialogs are set up on the first load only. After that, view state
        ' keeps them.
        If Not (IsPostBack) Then
            NENDO.ReadOnly = True
            TCD.ReadOnly = True
            TNM.ReadOnly = True
            HNM.ReadOnly = True

            '平成３０年度データは平成３１年度と表示(H31.01.01作成）
            If gﾈﾝﾄﾞ = CDate("2019/01/01") Then
                NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) + "年度"
            Else
                ' GetWareki receives the year date as a yyyyMMdd string, and the text shown is its
                ' result followed by 年度.
                NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度"
            End If

            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + TCD.Text, "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' This looks up the insurer name with the prefecture and insurer codes. The same
            ' lookup is repeated in 複保_CheckedChanged when multi-insurer mode is turned off.
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " + HCD.Text, "")
            Label1.Text = "調交　産前産後データ削除"

            複保.Visible = False
            複数保険者.Visible = False

            ' The multi-insurer controls only appear when gken is "1". Only in that case are
            ' checkbox states restored from the session, since SaveCheckBoxStatus only includes 複保
            ' under the same condition.
            If gken.Equals("1") Then
                複保.Visible = True
                複保.AutoPostBack = True
                複数保険者.Visible = True
                LoadCheckBoxStatus()
            End If

            削除実行.OnClientClick = "return confirm('選択されている様式を削除しますか？');"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"

            ' 複保 can only be checked here when LoadCheckBoxStatus has restored it. The screen then
            ' shows the multi-insurer label instead of a single insurer code.
            If 複保.Checked Then
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If
        End If
        ' This runs on every request, before any control event handler, so the button state
        ' reflects the checkboxes as they were posted back.
        Prs_ボタンCtrl()
    End Sub

    ' 制御対象コントロールを設定する
    Private Sub Prs_ボタンCtrlOn()
        ' Each form checkbox is enabled, shown in black and made to post back. The postback is
        ' what lets SEL_CheckedChanged update the delete button whenever a box changes.
        For Each item As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct()
            Dim tmpCtrl = DirectCast(Page.FindControl(item._Id), CheckBox)
            tmpCtrl.Enabled = True
            tmpCtrl.ForeColor = Color.Black
            tmpCtrl.AutoPostBack = True
        Next
    End Sub
    Private Sub Prs_ボタンCtrlOff()
        For Each item As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct()
            Dim tmpCtrl = DirectCast(Page.FindControl(item._Id), CheckBox)
            tmpCtrl.Enabled = True
            tmpCtrl.ForeColor = Color.Gray
        Next
    End Sub

    ''' <summary>
    ''' First every form checkbox is turned on, then the multi-insurer button is tied to 複保. After
    ''' that both action buttons are hidden when gopt3 is "1" or "2" and SysLock_Get reports a lock.
    ''' Finally the delete button's enabled state is set.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()
        Prs_ボタンCtrlOn()

        If gken.Equals("1") Then
            複数保険者.Enabled = IIf(複保.Checked = True, True, False)
            複数保険者.ForeColor = IIf(複保.Checked = True, Color.Green, Color.Gray)
        End If

        削除実行.Visible = True
        状況有無.Visible = True

        ' SysLock_Get opens its own connection to the common database, so the lock is only queried
        ' for these two gopt3 values.
        If gopt3 = "1" Or gopt3 = "2" Then
            If SysLock_Get() = 1 Then
                削除実行.Visible = False
                状況有無.Visible = False
            End If
        End If

        '削除ボタンの表示状態を決定
        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' The delete button is enabled and shown in red as soon as any one form checkbox is checked.
    ''' With none checked it is disabled and grey, which keeps 削除実行_Click from running with nothing
    ''' selected.
    ''' </summary>
    Private Sub SetDelButtonStatus()
        Dim chkdInLine As Boolean = False
        For Each item In DeleteTableInfoTbl
            Dim TmpCtrl = DirectCast(Page.FindControl(item._Id), CheckBox)
            If (TmpCtrl.Checked = True) Then
                chkdInLine = True
                Exit For
            End If
        Next
        If chkdInLine = True Then
            削除実行.Enabled = True
            削除実行.ForeColor = Color.Red
        Else
            削除実行.Enabled = False
            削除実行.ForeColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' Deletes every checked form's tables for the selected scope in one transaction, then
    ''' refreshes 産前有無表 and 調状況Ｆ. A success or failure alert is shown, and a log entry is written
    ''' only when both refresh steps return True.
    ''' </summary>
    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click
        Dim selectall As Integer = 0
        ' selectall = 1 makes KBN削 and the refresh methods act on all insurers with SEL = 1 for
        ' the prefecture, instead of only on gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.
        If 複保.Checked = True Then
            selectall = 1
        End If
        Dim FunctionName As String = MethodBase.GetCurrentMethod.Name
        Try
            DbOpen()
            db.BeginTransaction()

            '各テーブル削除
            For Each item In DeleteTableInfoTbl.Distinct()
                If DirectCast(Page.FindControl(item._Id), CheckBox).Checked = True Then
                    '選択されている場合
                    For Each tableName As String In item._TableNames
                        '削除
                        KBN削(tableName, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, selectall, StHcd全, EdHcd全)
                    Next
                End If
            Next

            ' Only the KBN削 deletions are inside this transaction. The two refresh calls below run
            ' after the commit, so a False result from them does not undo rows that were already
            ' deleted.
            db.CommitTransaction()

            Dim msg As String = String.Empty

            '産前有無表の更新
            If Not UpdateSanhuUmu(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, selectall) Then
                msg = "産前有無表テーブルは更新されませんでした。"
            ElseIf Not UpdateCyouJyoukyou(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, selectall, StHcd市, EdHcd市) Then
                msg = "調状況Ｆテーブルは更新されませんでした。"
            End If

            'メッセージを出力
            If String.IsNullOrEmpty(msg) Then
                cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "産前産後", "削除処理（一括）", "")
                JMsgBox("調交 産前産後", "削除しました。")
            Else
                cm.LogWrite(String.Format("{0} {1}", FunctionName, msg))
                JMsgBox("調交 産前産後", "削除は行えませんでした。")
            End If
        Catch ex As Exception
            ' Any exception raised by the delete loop, the commit or the refresh calls ends up
            ' here. It is logged with the client details and reported with a generic alert.
            db.RollbackTransaction()
            LogWrite("産前削除", MethodBase.GetCurrentMethod.Name, ex)
            JMsgBox("調交 産前産後", "産前産後データの削除に失敗しました。")
            Exit Sub

        Finally
            If ConFlg = True Then
                DbClose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Prs_ボタンCtrl runs first so that every form checkbox is enabled. The Enabled test then lets
    ''' each one be checked, and SetDelButtonStatus turns the delete button on.
    ''' </summary>
    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click
        Prs_ボタンCtrl()
        For Each item In DeleteTableInfoTbl.Distinct()
            Dim tmpCtrl As CheckBox
            tmpCtrl = DirectCast(Page.FindControl(item._Id), CheckBox)
            If (tmpCtrl.Enabled = True) Then
                tmpCtrl.Checked = True
            End If
        Next
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Clears every form checkbox. The delete button then ends up disabled through
    ''' SetDelButtonStatus.
    ''' </summary>
    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click
        For Each item In DeleteTableInfoTbl.Distinct()
            Dim tmpCtrl As CheckBox
            tmpCtrl = DirectCast(Page.FindControl(item._Id), CheckBox)
            tmpCtrl.Checked = False
        Next
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' The checkbox state is saved before leaving, because the redirect discards the page. Before
    ''' storing Param back in the session, pm.gmenu is set to this page's name and gmenu1 to gmenu3
    ''' are cleared.
    ''' </summary>
    Protected Sub 複数保険者_Click(sender As Object, e As EventArgs) Handles 複数保険者.Click
        SaveCheckBoxStatus()

        pm.gmenu = "産前削除.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Response.Redirect("複数選択.aspx")
    End Sub

    ''' <summary>
    ''' Clears the progress records directly: the 調状況Ｆ rows with DIV 'S' and the 産前有無表 rows for the
    ''' year, covering either the single insurer or every SEL = 1 insurer of the prefecture.
    ''' </summary>
    Protected Sub 状況有無_Click(sender As Object, e As EventArgs) Handles 状況有無.Click
        ' These locals hide the page fields cm and db, so this handler opens and closes its own
        ' connection and does not touch ConFlg.
        Dim cm As New ClsCommon
        Dim db As New OdbcDbIf

        Dim sql As String = ""
        Dim sel As Integer

        ' HNM is empty when the single-insurer name lookup found nothing. In multi-insurer mode it
        ' holds the fixed label, so that mode passes this check.
        If HNM.Text = "" Then
            JMsgBox("調交 産前産後", "削除を行う保険者を選択して下さい。")
            Exit Sub
        End If

        ' sel is set to 1 when multi-insurer mode is checked, which switches both DELETE
        ' statements from an HCD match to the 保険者マスタ.SEL = 1 subquery.
        sel = IIf(複保.Checked = True, 1, 0)

        Try
            db.Connect("kokuho", "kokuho", "kokuho")
            '共通DBｵｰﾌﾟﾝ

            '調状況Ｆの状況クリア
            sql = ""
            sql += " DELETE FROM 調状況Ｆ as tb1"
            sql += "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & ""
            If sel = 0 Then
                sql += "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & ""
            Else
                sql += "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            sql += "    AND tb1.div = '" & "S" & "'"
            ' The BETWEEN uses the same value at both ends, so it matches exactly one year.
            sql += "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            sql += "                      AND '" & gﾈﾝﾄﾞ & "'"
            ' Both DELETE statements run without a transaction, so if the second one fails the
            ' first stays applied. The error text is shown in the alert.
            db.ExecuteSql5(sql)

            '産前産後有無のクリア
            sql = ""
            sql += " DELETE FROM 産前有無表 as tb1"
            sql += "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & ""
            If sel = 0 Then
                sql += "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & ""
            Else
                sql += "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            sql += "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            sql += "                      AND '" & gﾈﾝﾄﾞ & "'"
            db.ExecuteSql5(sql)

            'ログ
            cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "産前産後", "削除処理（一括）進行状況", "")

            JMsgBox("調交 産前産後", "進行状況をクリアしました。")

        Catch ex As Exception
            JMsgBox("調交 産前産後 エラー", ex.Message)

        Finally
            db.Dispose()
            db.Disconnect()

        End Try

    End Sub
    ''' <summary>
    ''' Removing both session entries means the next visit rebuilds the form list and starts with no
    ''' saved checkbox state.
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Session.Remove("CheckBoxStatus")
        Session.Remove("UpdateTableInfoTbl")
        Response.Redirect("補助MENU.aspx")
    End Sub

    ''' <summary>
    ''' One handler serves all three form checkboxes, and their AutoPostBack is switched on in
    ''' Prs_ボタンCtrlOn.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles Y繰入.CheckedChanged, Y02.CheckedChanged, Y07.CheckedChanged
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Turning multi-insurer mode on blanks HCD and shows the fixed label. Turning it off restores
    ''' the user's own insurer code, zero-padded to three digits, and looks its name up again.
    ''' </summary>
    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged
        複数保険者.Enabled = IIf(複保.Checked = True, True, False)
        複数保険者.ForeColor = IIf(複保.Checked = True, Color.Green, Color.Gray)

        If 複保.Checked = True Then
            '複数保険者にチェックを入れた時
            複数保険者.Enabled = True
            複数保険者.ForeColor = Color.Green
            HCD.Text = ""
            HNM.Text = "複数保険者処理"

        Else
            複数保険者.Enabled = False
            複数保険者.ForeColor = Color.Gray
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " + HCD.Text, "")

        End If
    End Sub

    '***************************************************
    ' 印刷画面移行
    '***************************************************
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        ' The script opens pName in a window named pTitle, 900 by 750 pixels, scrollable and
        ' resizable. It is registered with an empty key, so only the first such registration in a
        ' response is emitted.
        Dim sb As New StringBuilder()

        sb.Append("window.open(")
        sb.Append("'" & pName & "','" & pTitle & "'")
        sb.Append(",'scrollbars=yes,left=0,top=0,resizable=yes")
        sb.Append(",width=900,height=750'")
        sb.Append(");")

        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "", sb.ToString(), True)
    End Sub

    ' チェックボックスの状態を保存
    Private Sub SaveCheckBoxStatus()
        CheckBoxStatusTbl.Clear()
        For Each item In DeleteTableInfoTbl
            Dim TmpCtrl = DirectCast(Page.FindControl(item._Id), CheckBox)
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(TmpCtrl.ID, TmpCtrl.Text, TmpCtrl.Checked))
        Next
        If (gken.Equals("1")) Then
            '複保を含める
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(複保.ID, 複保.Text, 複保.Checked))
        End If
        Session("CheckBoxStatus") = CheckBoxStatusTbl
    End Sub

    ' チェックボックスの状態をロードし、反映させる
    Private Sub LoadCheckBoxStatus()
        ' Only the Checked value is applied. Each stored _Id must still match a CheckBox on the
        ' page, or the lookup returns Nothing.
        If Not Session("CheckBoxStatus") Is Nothing Then
            CheckBoxStatusTbl.Clear()

            CheckBoxStatusTbl = DirectCast(Session("CheckBoxStatus"), List(Of CheckBoxStatusInfo))

            For Each item In CheckBoxStatusTbl
                Dim TmpCtrl As CheckBox = DirectCast(Page.FindControl(item._Id), CheckBox)
                TmpCtrl.Checked = item._Checked

            Next
        End If
    End Sub

    '***************************************************
    ' ｱﾗｰﾄメッセージ
    '***************************************************
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Carriage returns, line feeds and both kinds of quote are removed from pMsg2 so it cannot
        ' end the single-quoted JavaScript string early. The two parts are joined with an escaped
        ' newline.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace(Chr(34), "")

        ' pMsg1 serves as both the script key and the alert title. A second alert with the same
        ' title in one response is therefore dropped by RegisterStartupScript.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub

    'DB接続
    Private Function DbOpen() As Boolean
        ' Either returns True or throws. A connection failure is rethrown with the method name
        ' prefixed, so the caller's catch handles it.
        DbOpen = False
        Try
            db.Connect("kokuho", "kokuho", "kokuho")
            ConFlg = True
            Return True
        Catch ex As Exception
            Throw New Exception(String.Format("{0} {1}", MethodBase.GetCurrentMethod.Name, ex.Message), ex)
        End Try
    End Function

    'DB切断
    Private Function DbClose() As Boolean
        ' The connection is disconnected and disposed, and ConFlg is cleared, so a second call
        ' from a Finally block is skipped.
        DbClose = False
        Try
            db.Disconnect()
            db.Dispose()
            ConFlg = False
            Return True
        Catch ex As Exception
            Throw New Exception(String.Format("{0} {1}", MethodBase.GetCurrentMethod.Name, ex.Message), ex)
        End Try
    End Function


    '---------------------------------------------------------------------------
    Private Function KBN削(ByVal gTBL As String _
                         , ByVal gNENDO As Date _
                         , ByVal gTCD As Integer _
                         , ByVal gHCD As Integer _
                         , ByVal gSEL As Integer _
                         , ByVal gSHCD As Integer _
                         , ByVal gEHCD As Integer _
                         ) As Boolean
        ' Deletes the rows of gTBL for year gNENDO for each insurer picked from 保険者マスタ. The
        ' insurers are either the single gHCD or every SEL = 1 row, limited to HCDs between gSHCD
        ' and gEHCD.
        KBN削 = False
        Dim del_rd As OdbcDataReader = Nothing
        Dim sel_rd As OdbcDataReader = Nothing


        Dim selSql As New StringBuilder()
        Dim delSql As New StringBuilder()

        selSql.Append("Select TCD, HCD From 保険者マスタ")
        selSql.Append(String.Format(" Where TCD = {0}", gTCD))
        ' For example, with gSEL = 0, gHCD = 5 and bounds 1 and 887, the query selects at most the
        ' one row TCD = gTCD, HCD = 5, and one DELETE is issued for it.
        If gSEL = 0 Then
            selSql.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            selSql.Append(" And SEL = 1")
        End If
        ' When gHCD is between 900 and 998 the range filter is left out, so an HCD in that band is
        ' not excluded by the bounds.
        If Not (gHCD >= 900 And gHCD <= 998) Then
            selSql.Append(String.Format(" And HCD Between {0} And {1}", gSHCD, gEHCD))
        End If
        selSql.Append(" Order By HCD")
        selSql.Append(";")

        Try
            del_rd = db.ExecuteSql2(selSql.ToString())
            While del_rd.Read()

                ''削除
                delSql.Clear()
                ' The target table is keyed by 年度, 都道府県番号 and 保険者番号, taken from the master row,
                ' rather than by the NENDO, TCD and HCD columns used elsewhere.
                delSql.Append(String.Format("Delete From {0}", gTBL))
                delSql.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gNENDO, del_rd("TCD"), del_rd("HCD")))
                delSql.Append(";")

                ' Each DELETE's reader is disposed immediately, while del_rd stays open to
                ' continue the loop.
                db.ExecuteSql2(delSql.ToString()).Dispose()

            End While
            KBN削 = True

            Exit Function

        Catch ex As Exception
            ' The exception is logged here and thrown again, so the transaction in 削除実行_Click is
            ' rolled back.
            LogWrite("産前削除", MethodBase.GetCurrentMethod.Name, ex)
            Throw ex

        Finally
            If del_rd IsNot Nothing Then del_rd.Dispose()
        End Try
    End Function

    '***************************************************
    'テーブル存在チェック
    'pKbn：
    '    0：存在していないことが条件
    '    1：存在していることが条件
    '***************************************************
    Public Function Exist(ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, Optional ByVal pCond As String = "") As Boolean
        ' Runs SELECT pData FROM pTable with an optional WHERE clause. With pKbn = 1 it returns
        ' True when any row exists; with pKbn = 0 it returns True when no row exists. For example,
        ' Exist(1, "様式2S", ...) on an empty match returns False.
        Exist = False
        Dim sql As String
        Dim rd As OdbcDataReader
        Dim FunctionName As String = MethodBase.GetCurrentMethod.Name

        '取得SQL作成
        sql = ""
        sql = "SELECT " & pData & " FROM " & pTable
        If pCond <> "" Then
            sql = sql & " WHERE " & pCond
        End If
        sql = sql & ";"

        Try
            rd = db.ExecuteSql2(sql)
            If rd.HasRows Then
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
            rd.Dispose()

        Catch ex As Exception
            LogWrite("産前削除", MethodBase.GetCurrentMethod.Name, ex)
            Throw New Exception(String.Format("{0} {1}", FunctionName, ex.Message), ex)

        End Try
    End Function

    '***************************************************
    '指定日付に年月を加算した年月を返す
    '***************************************************
    Public Function HidukeWA(ByVal pDate As String, ByVal KAZU As String, ByVal pYM As String) As Date
        ' Parses pDate, accepting an 8-character yyyyMMdd form by inserting slashes, and moves it
        ' by KAZU years, months or days according to pYM being "Y", "M" or "D". Any other pYM
        ' leaves the date unchanged.
        Dim WK_DATE As String = pDate
        Dim FunctionName As String = MethodBase.GetCurrentMethod.Name


        Try
            If pDate = "" Then
                Return CDate(WK_DATE)
            End If

            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) + "/" + Mid(pDate, 5, 2) + "/" + Mid(pDate, 7, 2)
            End If

            Dim tdate As Date = Date.Parse(pDate) '文字列を時刻にする

            If pYM = "Y" Then
                ' KAZU arrives as a String and is converted to an Integer implicitly here, so a
                ' non-numeric value raises an exception that is logged and rethrown.
                tdate = tdate.AddYears(KAZU) 'KAZU後の時刻
            End If

            If pYM = "M" Then
                tdate = tdate.AddMonths(KAZU) 'KAZU後の時刻
            End If

            If pYM = "D" Then
                tdate = tdate.AddDays(KAZU) 'KAZU後の時刻
            End If

            ' The result goes through a string form and CDate again, so the returned Date depends
            ' on the current culture's date format.
            WK_DATE = tdate.ToString

            Return CDate(WK_DATE)

        Catch ex As Exception
            LogWrite("産前削除", MethodBase.GetCurrentMethod.Name, ex)
            Throw New Exception(String.Format("{0} {1}", FunctionName, ex.Message), ex)

        End Try
    End Function


    ''' <summary>
    ''' For each selected insurer that has a 調状況Ｆ row with DIV 'S', the row is rewritten. The
    ''' first-stage and aggregation flags keep their values, and all check, print and report dates
    ''' and times are nulled. The check, print, floppy and completion flags are kept only while
    ''' ValidateTotalCount holds.
    ''' </summary>
    Private Function UpdateCyouJyoukyou(ByVal gNENDO As Date _
                                      , ByVal gTCD As Integer _
                                      , ByVal gHCD As Integer _
                                      , ByVal gFLG As Integer _
                                      , ByVal gSEL As Integer _
                                      , ByVal gSHCD As Integer _
                                      , ByVal gEHCD As Integer) As Boolean
        Dim del_rd As OdbcDataReader = Nothing
        Dim upd_rd As OdbcDataReader = Nothing

        Dim retResult As Boolean = False
        Dim selSql As New StringBuilder()
        Dim selUpdSql As New StringBuilder()
        Dim updSql As New StringBuilder()
        Dim exceptionMsg As String = String.Empty
        Dim totalBango As Integer = 0
        Dim totalDelete As Integer = 0
        Dim FunctionName As String = MethodBase.GetCurrentMethod.Name

        Dim PmPk As ClsCommon.Param_Struct
        PmPk = Session("Param")

        ' In the gken "1" mode KBKCL first resets the prefecture-level 調状県Ｆ row. A False result
        ' stops the update, although KBKCL as written returns True or throws.
        If PmPk.gken = "1" Then

            '■KBKCL
            If KBKCL(gTCD, gNENDO) = False Then
                Return False
            End If
            '■KBKCL
        End If

        selSql.Append("Select TCD, HCD From 保険者マスタ")
        selSql.Append(String.Format(" Where TCD = {0}", gTCD))
        If gSEL = 0 Then
            selSql.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            selSql.Append(" And SEL = 1")
        End If
        If Not (gHCD >= 900 And gHCD <= 998) Then
            selSql.Append(String.Format(" And HCD Between {0} And {1}", gSHCD, gEHCD))
        End If
        selSql.Append(" Order By HCD")
        selSql.Append(";")


        Try
            del_rd = db.ExecuteSql2(selSql.ToString())

            While del_rd.Read()
                totalBango += 1

                '■必要レコードの有無を確認
                selUpdSql.Clear()
                selUpdSql.Append("Select * From 調状況Ｆ")
                ' NENDO and HCD are quoted as strings here, while TCD is not.
                selUpdSql.Append(String.Format(" Where NENDO = '{0}' And TCD = {1}", gNENDO, del_rd("TCD")))
                selUpdSql.Append(String.Format(" And HCD = '{0}'", del_rd("HCD")))
                selUpdSql.Append(" And DIV ='S'")
                selUpdSql.Append(";")
                upd_rd = db.ExecuteSql2(selUpdSql.ToString())
                '該当レコードが存在する？
                If upd_rd.HasRows() Then
                    upd_rd.Read()

                    '該当件数はカウント
                    totalDelete += 1

                    Dim isValid As Boolean '産前有無表と比較した結果を取得
                    ' For example, with TOTAL = 3 in 産前有無表 and 様式合計 = 3 in 産様式選択表 this returns
                    ' True and the existing flag values are copied back. After a deletion leaves
                    ' TOTAL = 2 it returns False and the four flags are set to 0.
                    isValid = ValidateTotalCount(upd_rd("NENDO"), upd_rd("TCD"), upd_rd("HCD"))

                    updSql.Clear()
                    updSql.Append("Update 調状況Ｆ SET")
                    ' Each column is written back with its own current value, so these four flags
                    ' stay as they were.
                    updSql.Append(String.Format(" 選択Ｆ = {0}, 前処理Ｆ = {1}, 画面Ｆ={2}, 更新Ｆ = {3}", upd_rd("選択Ｆ"), upd_rd("前処理Ｆ"), upd_rd("画面Ｆ"), upd_rd("更新Ｆ")))
                    If isValid Then
                        updSql.Append(String.Format(", ﾁｪｯｸＦ = {0}, 印刷Ｆ = {1}, ﾌﾛｯﾋﾟｨＦ = {2}, 完了Ｆ = {3}", upd_rd("ﾁｪｯｸＦ"), upd_rd("印刷Ｆ"), upd_rd("ﾌﾛｯﾋﾟｨＦ"), upd_rd("完了Ｆ")))
                    Else
                        updSql.Append(", ﾁｪｯｸＦ = 0, 印刷Ｆ = 0, ﾌﾛｯﾋﾟｨＦ = 0, 完了Ｆ = 0")
                    End If
                    updSql.Append(String.Format(", ﾁｪｯｸ未Ｆ = {0}, 集計Ｆ = {1}", upd_rd("ﾁｪｯｸ未Ｆ"), upd_rd("集計Ｆ")))
                    updSql.Append(", ﾁｪｯｸ日付 = Null, ﾁｪｯｸ時間 = Null, 印刷日付 = Null, 印刷時間 = Null")
                    updSql.Append(", 報告日付 = Null, 報告時間 = Null")
                    updSql.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And DIV = '{3}'", upd_rd("NENDO"), upd_rd("TCD"), upd_rd("HCD"), upd_rd("DIV")))
                    updSql.Append(";")

                    If isValid = False Then
                        ' When the check fails, the success entry for reporting to the prefecture
                        ' is also removed from 調log情報 for that year. It is appended to the same
                        ' batch, so both statements are sent in one ExecuteSql call.
                        updSql.Append("Delete From 調log情報 Where NENDO1 ='" & gNENDO & "' And 業務 = '産前産後' And 動作内容 = '県への報告（成功）';")
                    End If
                    ' upd_rd is disposed after each row, so only one status reader is open next to
                    ' del_rd at a time.
                    db.ExecuteSql(updSql.ToString())

                End If
                '調状況Ｆ読込用のDataReaderは破棄
                upd_rd.Dispose()
            End While

            del_rd.Dispose()

            If String.IsNullOrEmpty(exceptionMsg) Then
                retResult = True
            Else
                cm.LogWrite(String.Format("{0} {1}", FunctionName, exceptionMsg))

            End If
            ' Returns True when the loop finishes. Exceptions are logged and rethrown to
            ' 削除実行_Click.
            Return retResult
        Catch ex As Exception
            LogWrite("産前削除", MethodBase.GetCurrentMethod.Name, ex)
            Throw ex

        Finally

        End Try
    End Function

    '***************************************************************
    ' *機能      ： 指定した「県への報告」を解除する
    ' *返り値    ：TrueまたはFalse
    ' *備考      ： 該当の保険者が削除された場合に使用される
    '***************************************************************
    Private Function KBKCL(ByVal gTCD As Integer _
                         , ByVal gNENDO As Date _
                         ) As Boolean
        ' Resets the 調状県Ｆ row with DIV 'S' for the prefecture-level insurer (HCD = 0 in 保険者マスタ),
        ' zeroing its flags and nulling its dates. Nothing happens when no such master row exists.
        Dim sql As String = ""
        Dim rd As OdbcDataReader = Nothing
        Dim cm As New ClsCommon
        Dim FunctionName As String = MethodBase.GetCurrentMethod.Name

        Try
            sql = ""
            sql += " SELECT * FROM 保険者マスタ"
            sql += "  WHERE TCD=" & gTCD & " AND HCD=0"
            rd = db.ExecuteSql2(sql)
            If rd.HasRows Then
                While rd.Read()

                    '■既に「県に報告」されている場合は解除
                    '--県への報告を解除
                    sql = ""
                    sql += "UPDATE 調状県Ｆ"
                    sql += "   SET 保険者Ｆ = 0"
                    sql += "      ,ﾁｪｯｸＦ   = 0"
                    sql += "      ,集計Ｆ   = 0"
                    sql += "      ,印刷Ｆ   = 0"
                    sql += "      ,ﾌﾛｯﾋﾟｨＦ = 0"
                    sql += "      ,完了Ｆ   = 0"
                    sql += "      ,ﾁｪｯｸ日付 = Null"
                    sql += "      ,ﾁｪｯｸ時間 = Null"
                    sql += "      ,印刷日付 = Null"
                    sql += "      ,印刷時間 = Null"
                    sql += " WHERE NENDO = '" & gNENDO & "'"
                    sql += "   AND TCD  = " & rd("TCD")
                    sql += "   AND HCD  = " & rd("HCD")
                    sql += "   AND DIV  = 'S'"
                    ' When the UPDATE call returns 0, the same key is inserted with the same
                    ' zeroed flags and null dates.
                    If db.ExecuteSql5(sql) = 0 Then
                        sql = ""
                        sql += "INSERT INTO 調状県Ｆ"
                        sql += "  ("
                        sql += "   NENDO"
                        sql += "  ,TCD"
                        sql += "  ,HCD"
                        sql += "  ,DIV"
                        sql += "  ,保険者Ｆ"
                        sql += "  ,ﾁｪｯｸＦ"
                        sql += "  ,集計Ｆ"
                        sql += "  ,印刷Ｆ"
                        sql += "  ,ﾌﾛｯﾋﾟｨＦ"
                        sql += "  ,完了Ｆ"
                        sql += "  ,ﾁｪｯｸ日付"
                        sql += "  ,ﾁｪｯｸ時間"
                        sql += "  ,印刷日付"
                        sql += "  ,印刷時間"
                        sql += ") Values  ("
                        sql += "'" & gNENDO & "'"
                        sql += "," & rd("TCD")
                        sql += "," & rd("HCD")
                        sql += ",'S'"
                        sql += ",0"
                        sql += ",0"
                        sql += ",0"
                        sql += ",0"
                        sql += ",0"
                        sql += ",0"
                        sql += ",Null"
                        sql += ",Null"
                        sql += ",Null"
                        sql += ",Null"
                        sql += ")"
                        db.ExecuteSql5(sql)
                    End If

                End While
            End If
            ' The reader is disposed only on the normal path. On an exception the error is logged
            ' and rethrown to the caller.
            rd.Dispose()

        Catch ex As Exception
            LogWrite("産前削除", MethodBase.GetCurrentMethod.Name, ex)
            Throw ex
            '例外エラーは呼び元で処理してもらう。

        Finally

        End Try

        '****************************************************************
        '           終了処理
        '****************************************************************
        Return True
    End Function

    ''' <summary>
    ''' Recomputes the presence flags in 産前有無表 for each selected insurer. FLG01 to FLG03 record
    ''' whether 繰入金額S, 様式2S and 様式7S still hold rows for that year and insurer, FLG04 to FLG50 are
    ''' zeroed, and TOTAL is the count of present tables.
    ''' </summary>
    Public Function UpdateSanhuUmu(ByVal gNENDO As Date _
                                 , ByVal gTCD As Integer _
                                 , ByVal gHCD As Integer _
                                 , ByVal g選択 As Integer) As Boolean
        Dim selectSQL As New StringBuilder
        Dim del_rd As OdbcDataReader = Nothing
        Dim sel_rd As OdbcDataReader = Nothing
        Dim cm As New ClsCommon
        Dim FunctionName As String = MethodBase.GetCurrentMethod.Name
        Dim chkMsg As String = String.Empty
        Dim targetTable As List(Of DefSettingFlag)

        ' The order here fixes the column numbers. For example, rows in 繰入金額S and 様式7S but none in
        ' 様式2S give FLG01 = 1, FLG02 = 0, FLG03 = 1 and TOTAL = 2.
        targetTable = New List(Of DefSettingFlag)()
        targetTable.Add(New DefSettingFlag("繰入金額S", 1))
        targetTable.Add(New DefSettingFlag("様式2S", 2))
        targetTable.Add(New DefSettingFlag("様式7S", 3))

        Dim retResult As Boolean = False
        Try
            selectSQL.Append("Select TCD, HCD From 保険者マスタ")
            selectSQL.Append(String.Format(" Where TCD = {0}", gTCD))
            If g選択 = 0 Then
                selectSQL.Append(String.Format(" And HCD = {0}", gHCD))
            Else
                ' In multi-insurer mode the range is always 1 to 887, without the 900 to 998
                ' exception used by KBN削.
                selectSQL.Append(String.Format(" And SEL = 1 And HCD Between {0} And {1}", StHcd全, EdHcd全))
            End If
            selectSQL.Append(" Order By HCD")
            selectSQL.Append(";")

            del_rd = db.ExecuteSql2(selectSQL.ToString())
            If del_rd.HasRows() Then
                While del_rd.Read()
                    selectSQL.Clear()
                    selectSQL.Append("SELECT * FROM 産前有無表 as t1")
                    selectSQL.Append(String.Format(" WHERE t1.NENDO = '{0}' AND t1.TCD = {1} AND t1.HCD = {2}", gNENDO, gTCD, del_rd("HCD")))
                    selectSQL.Append(";")
                    sel_rd = db.ExecuteSql2(selectSQL.ToString())
                    ' Only existing 産前有無表 rows are updated. An insurer without a row is skipped
                    ' and no row is created for it.
                    If sel_rd.HasRows Then
                        While sel_rd.Read
                            Dim total As Integer = 0
                            selectSQL.Clear()
                            selectSQL.Append("UPDATE 産前有無表 SET")
                            selectSQL.Append(String.Format(" NENDO='{0}', TCD={1}, HCD={2}", gNENDO, sel_rd("TCD"), sel_rd("HCD")))
                            For Each defItem In targetTable
                                ' PadLeft gives two-digit column names, so flag 1 becomes FLG01.
                                selectSQL.Append(String.Format(", FLG{0} = ", defItem._FlgNo.ToString.PadLeft(2, "0"c)))
                                ' Exist runs its own query on the shared connection while sel_rd
                                ' and del_rd are still open.
                                If Exist(1, defItem._TargetTable, "保険者番号", String.Format("年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gNENDO, sel_rd("TCD"), sel_rd("HCD"))) Then
                                    selectSQL.Append("1")
                                    total = total + 1
                                Else
                                    selectSQL.Append("0")
                                End If
                            Next
                            For flgCount As Integer = 4 To 50
                                selectSQL.Append(String.Format(", FLG{0} = 0", flgCount.ToString.PadLeft(2, "0"c)))
                            Next
                            selectSQL.Append(String.Format(", TOTAL = {0}", total.ToString))
                            selectSQL.Append(String.Format(" WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2}", gNENDO, sel_rd("TCD"), sel_rd("HCD")))
                            selectSQL.Append(";")

                            db.ExecuteSql5(selectSQL.ToString())
                        End While
                    End If
                    sel_rd.Dispose()
                End While
            End If

            ' Returns True unless an exception was caught. Exceptions are only logged here, so a
            ' failure reaches 削除実行_Click as False and produces the 産前有無表 message.
            If String.IsNullOrEmpty(chkMsg) Then
                retResult = True
            End If

        Catch ex As Exception
            LogWrite("産前削除", MethodBase.GetCurrentMethod.Name, ex)

        Finally
            If sel_rd IsNot Nothing Then sel_rd.Dispose()
            If del_rd IsNot Nothing Then del_rd.Dispose()
        End Try
        Return retResult
    End Function

    ' マスタと産前有無表（実態）の一致を確認
    Private Function ValidateTotalCount(ByVal gNENDO As Date _
                                      , ByVal gTCD As Integer _
                                      , ByVal gHCD As Integer) As Boolean
        Dim selSql As String = String.Empty
        Dim selYoshikiUmu As String = String.Empty
        Dim FunctionName As String = MethodBase.GetCurrentMethod.Name
        Dim selRd As OdbcDataReader = Nothing
        Dim selYoshikiSel As OdbcDataReader = Nothing
        Dim validateMsg As String = String.Empty

        ValidateTotalCount = False

        Try
            selSql = String.Format("SELECT * FROM 産前有無表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
            selYoshikiUmu = String.Format("SELECT * FROM 産様式選択表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
            selRd = db.ExecuteSql2(selSql)
            If selRd.HasRows Then
                selRd.Read()
                selYoshikiSel = db.ExecuteSql2(selYoshikiUmu)
                If selYoshikiSel.HasRows Then
                    selYoshikiSel.Read()
                    ' The two values are compared as Objects under late binding, so both columns
                    ' must hold comparable values.
                    If selRd("TOTAL") = selYoshikiSel("様式合計") Then
                        ValidateTotalCount = True
                    End If
                Else
                    validateMsg = String.Format("産様式選択表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
                End If
            Else
                validateMsg = String.Format("産前有無表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
            End If

        Catch ex As Exception
            LogWrite("産前削除", MethodBase.GetCurrentMethod.Name, ex)
        Finally
            If selYoshikiSel IsNot Nothing Then selYoshikiSel.Dispose()
            If selRd IsNot Nothing Then selRd.Dispose()
        End Try
        If Not String.IsNullOrEmpty(validateMsg) Then
            cm.LogWrite(String.Format("{0} {1}", FunctionName, validateMsg))
            ValidateTotalCount = False
        End If
        Return ValidateTotalCount
    End Function

    '***************************************************************
    ' 機能      ：エラーログ出力
    ' 返り値    ：無し
    '***************************************************************
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        ' Writes one log line with the client IP, the browser name and version, the session ID and
        ' the user. It falls back to Session("USERID") when guserid is an empty string.
        Dim msg As String
        Dim user_ip As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim brw As String = Request.Browser.Browser + Request.Browser.Version
        Dim ssid As String = String.Empty
        Dim uid As String = guserid

        If String.Empty.Equals(uid) AndAlso Not Session("USERID") Is Nothing Then
            uid = CType(Session("USERID"), String)
        End If

        If Not Session Is Nothing Then
            ssid = Session.SessionID
        End If

        msg = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"
        cm.LogWrite(String.Format(msg, user_ip, brw, ssid, uid, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub

    ''' <summary>
    ''' Returns 1 when the user's insurer has a KLSYSLOCK row with TELVENIA = 1 whose year reaches
    ''' gﾈﾝﾄﾞ. It uses its own connection to the common database, so it works without DbOpen.
    ''' </summary>
    Protected Function SysLock_Get() As Integer

        Dim db As New OdbcDbIf
        Dim rd As OdbcDataReader = Nothing

        Dim sql As String = ""
        Dim telvenia_ym As String = ""

        SysLock_Get = 0

        Try
            '共通データベースに接続
            db.ConnectKyo("klkyo", "kokuho", "kokuho")

            sql = ""
            sql = sql & " select"
            sql += " TELVENIA_YM"
            sql += " from KLSYSLOCK"
            sql += " where TELVENIA = 1"
            sql += "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & ""
            ' The user's HCD is resolved from KLUSER by ID, with single quotes in guserid doubled
            ' for the SQL literal.
            sql += "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            sql += ";"
            rd = db.ExecuteSql2(sql)
            If rd.HasRows = True Then
                rd.Read()
                If Not IsDBNull(rd("TELVENIA_YM")) Then
                    telvenia_ym = rd("TELVENIA_YM") & "/01/01"
                Else
                    telvenia_ym = ""
                End If
                If Not IsDate(telvenia_ym) Then
                    SysLock_Get = 0
                Else
                    ' TELVENIA_YM is read as a year and completed with "/01/01". The period counts as
                    ' locked when that date is on or after gﾈﾝﾄﾞ. A null or unparsable value or no
                    ' row gives 0, meaning unlocked; an error gives 1.
                    If Date.Parse(telvenia_ym) >= gﾈﾝﾄﾞ Then
                        SysLock_Get = 1
                    Else
                        SysLock_Get = 0
                    End If
                End If
            Else
                SysLock_Get = 0
            End If
            ' Exit Function still runs the Finally block, so the local connection is always
            ' disposed and disconnected.
            Exit Function

        Catch ex As Exception
            ' Any failure, including a failure to connect, is treated as locked, which hides the
            ' delete and clear buttons in Prs_ボタンCtrl.
            SysLock_Get = 1

        Finally
            If rd IsNot Nothing Then rd.Dispose()
            db.Dispose()
            db.Disconnect()

        End Try

    End Function
End Class
