' Deletes per-insurer rows for one year from the 様式30, 様式0J, 様式K and 様式L tables, one checkbox for
' each table and 区分 pair, and then rebuilds the 事業有無表 flags and the 調状況Ｆ status flags to match
' what is left. Page_Load copies the session Param_Struct into fields and builds or restores
' DeleteTableInfoTbl, which every button and checkbox routine walks with FindControl. 削除実行_Click
' opens the shared db connection, runs KBN削 for each checked entry inside one transaction,
' commits, then calls UpdateJigyouUmu and UpdateCyouJyoukyou before it logs and shows an alert.
' The checkbox state goes to and comes back from 複数選択.aspx through the session, and 終了 clears both
' session keys so the next visit starts fresh.
Option Explicit On
Imports System.Web
Imports System.Data.Odbc
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class 事業削除
    Inherits System.Web.UI.Page

#Region " 変数宣言 "

    ''' <summary>
    ''' Page instances do not survive between requests, so Page_Load copies these fields from the
    ''' session Param_Struct on every request, postbacks included.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    ''' <summary>
    ''' gﾈﾝﾄﾞ is the year key for every query on this page. It is concatenated into SQL text as a
    ''' Date, so it appears in its default string form, and it is compared with fixed dates to pick
    ''' the year label, the J/K disabling and the lock result.
    ''' </summary>
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    '〔県KEY〕
    Dim gklpara As String = ""
    '〔県権限〕
    Dim gken As String = ""
    '〔GAPチェック〕
    Dim ggap As String = ""
    '〔選択区分(1:都道府県、2:市町村)〕
    Dim gopt1 As String = ""
    '〔終了区分(1:中間、2:本業務)〕
    Dim gopt3 As String = ""
    '〔処理区分(排他制御用)〕
    Dim gLock As Integer = 0
    Dim gmenu As String
    '前画面中分類選択
    Dim gmenu1 As String
    '前画面小分類選択
    Dim gmenu2 As String
    '前画面小分類選択(内)
    Dim gmenu3 As String
    'Ｆ２キー時初期値
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    'チェックキー
    Dim gchkkey As String
    'チェックデータ
    Dim gupdchk(8) As String

    ''' <summary>
    ''' Shared helper instance for master lookups (Refer), the year label (GetWareki), the text log
    ''' (LogWrite) and the operation log (CyouLog_Put). Several methods declare their own local cm
    ''' that hides this field.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced in Page_Load by the session copy. 複数保険者_Click changes it and writes it back to
    ''' Session("Param").
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct
    ''' <summary>
    ''' Shared connection that DbOpen opens and DbClose closes. KBN削, UpdateJigyouUmu,
    ''' UpdateCyouJyoukyou, KBKCL, Exist and ValidateTotalCount all use it and need it to be open
    ''' already. 状況有無_Click and SysLock_Get use their own local connections instead.
    ''' </summary>
    Dim db As New OdbcDbIf
    ''' <summary>
    ''' Becomes True only after db.Connect succeeds in DbOpen, so the Finally block of 削除実行_Click
    ''' closes only a connection that was actually opened.
    ''' </summary>
    Dim ConFlg As Boolean = False
    ''' <summary>
    ''' One entry per deletable checkbox: 24 for 様式30, 1 for 様式0J, 10 for 様式K and 1 for 様式L, 36 in
    ''' all. It is kept in the session, so after the first request later requests reuse the stored
    ''' list.
    ''' </summary>
    Private DeleteTableInfoTbl As New List(Of ControlTargetTableInfo)

    ''' <summary>
    ''' チェックボックスの状態を保持するためのList
    ''' </summary>
    ''' <remarks></remarks>
    Private CheckBoxStatusTbl As New List(Of CheckBoxStatusInfo)

    ''' <summary>
    ''' すべての市町村における開始HCD
    ''' </summary>
    ''' <remarks></remarks>
    Private Const StHcd全 As Integer = 1
    ''' <summary>
    ''' すべての市町村における終了HCD
    ''' </summary>
    ''' <remarks></remarks>
    Private Const EdHcd全 As Integer = 887

    ''' <summary>
    ''' 市のみの開始HCD
    ''' </summary>
    ''' <remarks></remarks>
    Private Const StHcd市 As Integer = 1

    ''' <summary>
    ''' 市のみの終了HCD
    ''' </summary>
    ''' <remarks></remarks>
    Private Const EdHcd市 As Integer = 299

    ''' <summary>
    ''' 組合のみの開始HCD
    ''' </summary>
    ''' <remarks></remarks>
    Private Const StHcd組 As Integer = 300
    ''' <summary>
    ''' 組合のみの終了HCD
    ''' </summary>
    ''' <remarks></remarks>
    Private Const EdHcd組 As Integer = 887

    ''' <summary>
    ''' 市町村システムタイプ(DBには文字列として保持されている)
    ''' </summary>
    ''' <remarks></remarks>
    Private Const cSystemTypeValue_shicyouson As String = "0"

    ''' <summary>
    ''' 都道府県システムタイプ(DBには文字列として保持されている)
    ''' </summary>
    ''' <remarks></remarks>
    Private Const cSystemTypeValue_todoufuken As String = "1"

#End Region

    ''' <summary>
    ''' Runs before any click or change handler on every request. It ends with Prs_ボタンCtrl, so the
    ''' enabled, colour and lock state of the controls is applied again each time before the event
    ''' handlers run.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ' Response.Redirect ends the current response, so without a session Param none of the code
        ' below runs.
        If (Session("Param") Is Nothing) Then
            '※ログイン済みか（セッション確立済みか）チェック
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            ' Every later field copy depends on this struct. A session that holds something other
            ' than Param_Struct makes CType throw here.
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
        'パラメーター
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

        ' The list is built only when the session has none. A change to these entries therefore
        ' takes effect only after 終了_Click removes the key or a new session starts.
        If Session("DeleteTableInfoTbl") Is Nothing Then
            DeleteTableInfoTbl.Clear()
            'データ取得
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_01", "様式３０(その１)", New List(Of String)({"様式30"}), 1))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_02", "様式３０(その２)", New List(Of String)({"様式30"}), 2))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_03", "様式３０(その３)", New List(Of String)({"様式30"}), 3))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_04", "様式３０(その４)", New List(Of String)({"様式30"}), 4))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_05", "様式３０(その５)", New List(Of String)({"様式30"}), 5))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_06", "様式３０(その６)", New List(Of String)({"様式30"}), 6))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_07", "様式３０(その７)", New List(Of String)({"様式30"}), 7))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_08", "様式３０(その８)", New List(Of String)({"様式30"}), 8))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_09", "様式３０(その９)", New List(Of String)({"様式30"}), 9))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_10", "様式３０(その10)", New List(Of String)({"様式30"}), 10))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_11", "様式３０(その11)", New List(Of String)({"様式30"}), 11))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_12", "様式３０(その12)", New List(Of String)({"様式30"}), 12))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_13", "様式３０(その13)", New List(Of String)({"様式30"}), 13))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_14", "様式３０(その14)", New List(Of String)({"様式30"}), 14))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_15", "様式３０(その15)", New List(Of String)({"様式30"}), 15))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_16", "様式３０(その16)", New List(Of String)({"様式30"}), 16))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_17", "様式３０(その17)", New List(Of String)({"様式30"}), 17))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_18", "様式３０(その18)", New List(Of String)({"様式30"}), 18))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_19", "様式３０(その19)", New List(Of String)({"様式30"}), 19))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_20", "様式３０(その20)", New List(Of String)({"様式30"}), 20))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_21", "様式３０(その21)", New List(Of String)({"様式30"}), 21))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_22", "様式３０(その22)", New List(Of String)({"様式30"}), 22))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_23", "様式３０(その23)", New List(Of String)({"様式30"}), 23))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y30_24", "様式３０(その24)", New List(Of String)({"様式30"}), 24))
            ' 区分 0 here means every 様式0J row of the year for each selected insurer is deleted,
            ' whatever its 区分 column holds.
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0J", "様式Ｊ", New List(Of String)({"様式0J"}), 0)) 'kbn(0)
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0K_01", "様式Ｋ(その１)", New List(Of String)({"様式K"}), 1))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0K_02", "様式Ｋ(その２)", New List(Of String)({"様式K"}), 2))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0K_03", "様式Ｋ(その３)", New List(Of String)({"様式K"}), 3))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0K_04", "様式Ｋ(その４)", New List(Of String)({"様式K"}), 4))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0K_05", "様式Ｋ(その５)", New List(Of String)({"様式K"}), 5))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0K_06", "様式Ｋ(その６)", New List(Of String)({"様式K"}), 6))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0K_07", "様式Ｋ(その７)", New List(Of String)({"様式K"}), 7))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0K_08", "様式Ｋ(その８)", New List(Of String)({"様式K"}), 8))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0K_09", "様式Ｋ(その９)", New List(Of String)({"様式K"}), 9))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0K_10", "様式Ｋ(その10)", New List(Of String)({"様式K"}), 10))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("Y0L", "様式Ｌ", New List(Of String)({"様式L"}), 0)) 'kbn(0)
            ' The list object itself is stored, so later requests cast the same instance back.
            Session("DeleteTableInfoTbl") = DeleteTableInfoTbl
        Else
            DeleteTableInfoTbl = CType(Session("DeleteTableInfoTbl"), List(Of ControlTargetTableInfo))
        End If

        ' Initial render only. On postbacks the text boxes and labels keep their values through
        ' view state.
        If Not IsPostBack Then
            '〔初期処理〕

            NENDO.ReadOnly = True
            TCD.ReadOnly = True
            TNM.ReadOnly = True
            HNM.ReadOnly = True

            ' For exactly 2019/01/01 the label uses the date five months later. For example,
            ' 2019/01/01 becomes 2019/06/01, "20190601" goes to GetWareki, and "年度" is appended.
            ' Any other year passes its own yyyyMMdd.
            If gﾈﾝﾄﾞ = CDate("2019/01/01") Then    '県単位調整(ハードコードで対応)
                '　中間サーバー対応　190301
                NENDO.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
            Else
                NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            End If
            ' Prefecture number as two digits (5 becomes "05") and insurer number as three digits
            ' (12 becomes "012"). These padded texts are placed straight into the Refer
            ' conditions, as in "TCD = 05 AND HCD = 012".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & TCD.Text & " AND HCD = " & HCD.Text, "")

            'タイトル
            Label1.Text = "調交　保健事業データ削除"


            '複保ボタン使用不許可
            複保.Visible = False
            '複数保険者選択ボタン使用不許可
            複数保険者.Visible = False
            '管内の場合は、複保ボタン表示
            If gken.Equals("1") Then
                '複保ボタンの表示
                複保.Visible = True
                複保.AutoPostBack = True
                複数保険者.Visible = True
                'もし、Sessionが無ければ下記処理行わない。ただし、うまくいかない。
                'sessionのチェックボックス状態をロード
                LoadCheckBoxStatus()
            End If
            '確認ダイアログ追加
            削除実行.OnClientClick = "return confirm('選択されている様式を削除しますか？');"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"
            '▲▲▲複数保険者選択中
            If 複保.Checked Then
                ' Runs after LoadCheckBoxStatus may have restored 複保 as checked, so returning from
                ' 複数選択.aspx with multi-selection on shows a blank HCD, as 複保_CheckedChanged does.
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If

        End If

        'ボタン等のコントロール（チェックボックスのキャプション変更、有効無効）
        Prs_ボタンCtrl()

    End Sub

    ''' <summary>
    ''' 指定されたコントロールを使用可能にする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Prs_ボタンCtrlOn()
        ' Sets every checkbox enabled, black and auto-posting, so each tick posts back to
        ' SEL_CheckedChanged. Each _Id must name a CheckBox on the page, because a missing control
        ' leaves c as Nothing and the next line throws.
        For Each itm In DeleteTableInfoTbl.Distinct
            Dim c As CheckBox = CType(Page.FindControl(itm._Id), CheckBox)
            c.Enabled = True
            c.ForeColor = Color.Black
            'チェック状態にかかわらずpostback
            c.AutoPostBack = True
        Next
    End Sub

    ''' <summary>
    ''' 指定されたコントロールを使用不可にする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Prs_ボタンCtrlOff()
        ' Greys every listed checkbox but keeps it enabled.
        For Each itm In DeleteTableInfoTbl.Distinct
            Dim c As CheckBox = CType(Page.FindControl(itm._Id), CheckBox)
            c.Enabled = True
            c.ForeColor = Color.Gray
        Next
    End Sub

    ''' <summary>
    ''' 指定されたコントロールの状態及び表示を切り替える
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Prs_ボタンCtrl()

        'いったん使用可能にして操作する
        Prs_ボタンCtrlOn()

        '年度が2017年以降の場合
        If gﾈﾝﾄﾞ > CDate("2017/01/01") Then
            '様式J、Kを非表示/非活性にする.以降は様式L,様式30表示
            For Each itm In DeleteTableInfoTbl.Where(Function(x) x._YoshikiName.Contains("様式Ｊ") Or x._YoshikiName.Contains("様式Ｋ"))
                Dim c As CheckBox = CType(Page.FindControl(itm._Id), CheckBox)
                c.Enabled = False
                c.ForeColor = Color.Gray
            Next
        End If

        ' 複数保険者 is enabled and green only while 複保 is checked. Without gken "1" both controls stay
        ' hidden as set on first load.
        If gken.Equals("1") Then
            複数保険者.Enabled = IIf(複保.Checked, True, False)
            複数保険者.ForeColor = IIf(複保.Checked, Color.Green, Color.Gray)

        End If
        削除実行.Visible = True
        状況有無.Visible = True

        ' The lock is looked up only when gopt3 is "1" or "2". When SysLock_Get returns 1, both
        ' delete buttons are hidden. Because this runs on every request, a lock set in between
        ' also hides them on the next postback.
        If gopt3 = "1" Or gopt3 = "2" Then '中間または本業務が選択された場合
            If SysLock_Get() = 1 Then '削除実行ボタン 非表示
                削除実行.Visible = False
                状況有無.Visible = False
            End If
        End If

        '削除実行ボタン
        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' 削除実行ボタンの状態を設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDelButtonStatus()

        '削除ボタンの状態
        Dim bEnable As Boolean = False
        ' Looks only at Checked and not Enabled, so a disabled J/K box restored as checked still
        ' enables the delete button. The loop stops at the first checked box found.
        For Each itm In DeleteTableInfoTbl
            Dim ck As CheckBox = CType(Page.FindControl(itm._Id), CheckBox)
            If ck.Checked = True Then
                bEnable = True
                Exit For
            End If
        Next
        If bEnable Then
            Me.削除実行.Enabled = True
            Me.削除実行.ForeColor = Color.Red
        Else
            Me.削除実行.Enabled = False
            Me.削除実行.ForeColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' 削除実行ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click

        '複数保険者選択チェック
        Dim gsel As Integer = 0
        ' gsel is 1 when 複保 is checked. KBN削 and the update methods then process every 保険者マスタ row
        ' with SEL = 1 instead of the single gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.
        If 複保.Checked Then
            gsel = 1
        End If

        Dim FUNCTION_NAME As String = Reflection.MethodInfo.GetCurrentMethod.Name

        Try
            ' DbOpen throws when it cannot connect, so control goes to the Catch block and nothing
            ' is deleted.
            DbOpen()

            db.BeginTransaction()

            Dim flgReg As Boolean = False

            ' Only checked entries are processed, and each table named in _TableNames is deleted
            ' with the entry's 区分. All calls use the full HCD range StHcd全 to EdHcd全 (1 to 887),
            ' and any exception from KBN削 leads to the rollback below.
            For Each target In DeleteTableInfoTbl.Distinct
                Dim chk = CType(Page.FindControl(target._Id), CheckBox)
                '各チェックボックスがONの場合のみ実行
                If chk.Checked Then
                    For Each tgt In target._TableNames
                        KBN削(tgt, target._Kbn, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gsel, StHcd全, EdHcd全)
                    Next
                End If
            Next

            ' The deletions are committed here. UpdateJigyouUmu and UpdateCyouJyoukyou run after
            ' the commit, so a failure in them does not undo the deleted rows.
            db.CommitTransaction()

            Dim exErrMessage As String = String.Empty '例外メッセージをStringBuilderで制御するのが面倒なのでString連結で処理

            ' UpdateCyouJyoukyou runs only when UpdateJigyouUmu returned True, because its count
            ' check reads the TOTAL written there. It is given the range StHcd市 to EdHcd市 (1 to
            ' 299), so in multi-selection an insurer with HCD 300 or above has its rows deleted
            ' and its 事業有無表 row updated, but its 調状況Ｆ row is left unchanged.
            If Not UpdateJigyouUmu(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gsel) Then
                exErrMessage = "事業有無表テーブルは更新されませんでした。"
            ElseIf Not UpdateCyouJyoukyou(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, gsel, StHcd市, EdHcd市) Then
                exErrMessage = "調状況Ｆテーブルは更新されませんでした。"
            End If

            If String.IsNullOrEmpty(exErrMessage) Then
                ' The operation log uses the shared connection, so it must be written here, before
                ' the Finally block calls DbClose.
                Call cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保健事業", "削除処理（一括）", "")
                Call JMsgBox("調交 保健事業", "削除しました。")
            Else
                cm.LogWrite($"{FUNCTION_NAME} {exErrMessage}")
                Call JMsgBox("調交 保健事業", "削除は行えませんでした。")
            End If

        Catch ex As Exception
            db.RollbackTransaction()
            ' Exceptions rethrown by KBN削, UpdateCyouJyoukyou and KBKCL end up here after their
            ' own log entry, so one failure can be logged twice.
            LogWrite(NameOf(事業削除), Reflection.MethodInfo.GetCurrentMethod.Name, ex)
            Call JMsgBox("調交 保健事業", "保健事業データの削除に失敗しました。")
        Finally
            If ConFlg Then
                DbClose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 全選択ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click

        'チェックボックス選択
        Prs_ボタンCtrl()

        '様式選択チェックボックスを全てON(操作可能なコントロールに対して行う)
        For Each itm In DeleteTableInfoTbl.Distinct
            ' Only enabled boxes are checked. For a year after 2017/01/01 that is the 24 様式30
            ' boxes plus 様式L.
            Dim c As CheckBox = CType(Page.FindControl(itm._Id), CheckBox)
            If c.Enabled Then c.Checked = True
        Next

        '削除ボタンの状態
        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' 全解除ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click

        '様式選択チェックボックスを全てOFF
        For Each itm In DeleteTableInfoTbl.Distinct
            ' Unlike 全選択, this also clears disabled boxes, so checked J/K boxes restored from the
            ' session can be cleared too.
            Dim c As CheckBox = CType(Page.FindControl(itm._Id), CheckBox)
            c.Checked = False
        Next

        '削除ボタンの状態
        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' 複数保険者選択ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 複数保険者_Click(sender As Object, e As EventArgs) Handles 複数保険者.Click

        'チェックボックスの状態を保存する
        SaveCheckBoxStatus()

        ' Stores this page name in pm.gmenu and clears gmenu1 to gmenu3, then writes pm back, so
        ' the next page reads these values from Session("Param").
        pm.gmenu = "事業削除.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Response.Redirect("複数選択.aspx")

    End Sub

    ''' <summary>
    ''' 状況有無ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 状況有無_Click(sender As Object, e As EventArgs) Handles 状況有無.Click

        ' The local cm and db hide the page fields, so this handler uses its own connection and
        ' never touches ConFlg or the shared transaction.
        Dim cm As New ClsCommon
        Dim db As New OdbcDbIf
        Dim strSQL As String = ""

        '未選択時はメッセージを表示する
        If HNM.Text = "" Then
            Call JMsgBox("調交 保健事業", "削除を行う保険者を選択して下さい。")
            Exit Sub
        End If

        '複数保険者選択中チェック(未選択なら0、選択されていれば1とする)
        Dim gsel As Integer = 0
        gsel = IIf(複保.Checked, 1, 0)

        Try
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)

            ' Removes the DIV 'J' status rows of the year. In multi-selection mode the correlated
            ' subquery keeps only rows whose own TCD/HCD pair has SEL = 1 in 保険者マスタ. The BETWEEN
            ' has the same value at both ends, so it matches that one year only.
            strSQL = ""
            strSQL += " DELETE FROM 調状況Ｆ as tb1"
            strSQL += "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            If gsel = 0 Then
                strSQL += "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                strSQL += "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            strSQL += "    AND tb1.div = 'J'"
            strSQL += "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            strSQL += "                      AND '" & gﾈﾝﾄﾞ & "'"
            db.ExecuteSql5(strSQL, -1)

            ' Removes the whole 事業有無表 row of the year for the same insurers. Both deletes run
            ' without a transaction, so if the second fails the first remains.
            strSQL = ""
            strSQL += " DELETE FROM 事業有無表 as tb1"
            strSQL += "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            If gsel = 0 Then
                strSQL += "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                strSQL += "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            strSQL += "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            strSQL += "                      AND '" & gﾈﾝﾄﾞ & "'"
            db.ExecuteSql5(strSQL, -1)

            cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保健事業", "削除処理（一括）進行状況", "")

            Call JMsgBox("調交 保健事業", "進行状況をクリアしました。")

        Catch ex As Exception
            ' The raw exception message is shown. JMsgBox strips quotes and line breaks from it
            ' first.
            Call JMsgBox("調交 保健事業 エラー", ex.Message)
        Finally
            db.Dispose()
            db.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' 終了ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click

        ' Clearing both keys makes the next visit rebuild DeleteTableInfoTbl and start with no
        ' restored checkbox state.
        Session.Remove("CheckBoxStatus")
        Session.Remove("DeleteTableInfoTbl")

        Response.Redirect("補助MENU.aspx")

    End Sub

#Region "チェックボックス変更時処理"

    ''' <summary>
    ''' The handler for all 36 deletion checkboxes. Prs_ボタンCtrlOn sets AutoPostBack on them, so each
    ''' tick posts back and the delete button state is recomputed at once.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles _
 Y30_01.CheckedChanged _
, Y30_02.CheckedChanged _
, Y30_03.CheckedChanged _
, Y30_04.CheckedChanged _
, Y30_05.CheckedChanged _
, Y30_06.CheckedChanged _
, Y30_07.CheckedChanged _
, Y30_08.CheckedChanged _
, Y30_09.CheckedChanged _
, Y30_10.CheckedChanged _
, Y30_11.CheckedChanged _
, Y30_12.CheckedChanged _
, Y30_13.CheckedChanged _
, Y30_14.CheckedChanged _
, Y30_15.CheckedChanged _
, Y30_16.CheckedChanged _
, Y30_17.CheckedChanged _
, Y30_18.CheckedChanged _
, Y30_19.CheckedChanged _
, Y30_20.CheckedChanged _
, Y30_21.CheckedChanged _
, Y30_22.CheckedChanged _
, Y30_23.CheckedChanged _
, Y30_24.CheckedChanged _
, Y0J.CheckedChanged _
, Y0K_01.CheckedChanged _
, Y0K_02.CheckedChanged _
, Y0K_03.CheckedChanged _
, Y0K_04.CheckedChanged _
, Y0K_05.CheckedChanged _
, Y0K_06.CheckedChanged _
, Y0K_07.CheckedChanged _
, Y0K_08.CheckedChanged _
, Y0K_09.CheckedChanged _
, Y0K_10.CheckedChanged _
, Y0L.CheckedChanged
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' 複保チェックボックス変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged

        ' The If below sets the same Enabled and colour values again in each branch and also
        ' switches the insurer fields.
        Me.複数保険者.Enabled = IIf(複保.Checked, True, False)
        Me.複数保険者.ForeColor = IIf(複保.Checked, Color.Green, Color.Gray)
        If 複保.Checked Then
            Me.複数保険者.Enabled = True
            Me.複数保険者.ForeColor = Color.Green
            '保険者ｺｰﾄﾞと保険者名の入力なし
            HCD.Text = ""
            HNM.Text = "複数保険者処理"
        Else
            Me.複数保険者.Enabled = False
            Me.複数保険者.ForeColor = Color.Gray
            ' Unchecking restores the single insurer from the session value and looks up its name
            ' again. Here TCD is passed without padding, for example "TCD = 5".
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & HCD.Text, "")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' ウィンドウオープン
    ''' </summary>
    ''' <param name="pName"></param>
    ''' <param name="pTitle"></param>
    ''' <remarks></remarks>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")
        'ウィンドウオープン
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub

#Region "チェックボックスの状態を保持し、復元する"
    ''' <summary>
    ''' チェックボックスの状態を保持し、復元する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveCheckBoxStatus()

        ' Records ID, text and checked state of every deletion checkbox. 複保 is added only for gken
        ' "1", which is the only case in which Page_Load calls LoadCheckBoxStatus.
        CheckBoxStatusTbl.Clear()

        For Each itm In DeleteTableInfoTbl
            Dim c As CheckBox = CType(Page.FindControl(itm._Id), CheckBox)
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(c.ID, c.Text, c.Checked))
        Next
        If gken.Equals("1") Then
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(複保.ID, 複保.Text, 複保.Checked))
        End If
        Session("CheckBoxStatus") = CheckBoxStatusTbl
    End Sub

    ''' <summary>
    ''' チェックボックスの状態を復元する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadCheckBoxStatus()

        ' With nothing saved, the controls keep their markup defaults.
        If Session("CheckBoxStatus") Is Nothing Then Exit Sub

        CheckBoxStatusTbl.Clear()
        ' The list is replaced by the session instance, so the Clear above has no lasting effect.
        ' Each saved ID must still match a CheckBox on the page, or the assignment below throws.
        CheckBoxStatusTbl = CType(Session("CheckBoxStatus"), List(Of CheckBoxStatusInfo))
        'データ取得
        For Each stat In CheckBoxStatusTbl
            Dim c As CheckBox = CType(Page.FindControl(stat._Id), CheckBox)
            ' Only ID and Checked are restored. The saved text is not applied.
            c.Checked = stat._Checked
        Next
    End Sub
#End Region

    ''' <summary>
    ''' メッセージボックス表示
    ''' </summary>
    ''' <param name="pMsg1">登録／削除／更新　等のタイトル文字列</param>
    ''' <param name="pMsg2">処理内容_登録／削除／更新を行ったことを示す文字列</param>
    ''' <remarks></remarks>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        ' Carriage returns, line feeds and both quote characters are removed from the message so
        ' it cannot end the JavaScript string early. pMsg1 is not filtered.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ' pMsg1 also serves as the script key. Two calls with the same title in one request
        ' register only the first alert, so each handler path here calls JMsgBox at most once.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub

    ''' <summary>
    ''' データベース接続
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DbOpen() As Boolean
        ' Returns True or throws. Any failure is rethrown with the method name in front of the
        ' message and the original exception inside, so callers never see False.
        DbOpen = False
        Try
            '接続
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            ConFlg = True
            DbOpen = True
        Catch ex As Exception
            Throw New Exception($"{Reflection.MethodInfo.GetCurrentMethod.Name} {ex.Message}", ex)
        End Try
    End Function

    ''' <summary>
    ''' データベース切断
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DbClose() As Boolean
        ' Clears ConFlg only after both Disconnect and Dispose succeed, and rethrows any failure
        ' with the method name added.
        DbClose = False
        Try
            db.Disconnect()
            db.Dispose()
            ConFlg = False
            DbClose = True
        Catch ex As Exception
            Throw New Exception($"{Reflection.MethodInfo.GetCurrentMethod.Name} {ex.Message}", ex)
        End Try
    End Function

    ''' <summary>
    ''' 区分レコード削除
    ''' </summary>
    ''' <param name="gTBL"></param>
    ''' <param name="gKbn">削除区分: 0=全件削除, 0以外=該当区分のみ削除</param>
    ''' <param name="gNENDO"></param>
    ''' <param name="gTCD"></param>
    ''' <param name="gHCD"></param>
    ''' <param name="gSEL">複数保険者選択フラグ: 1=複数選択後、0=複数保険者選択なし</param>
    ''' <param name="gSHCD">複数選択の場合の開始保険者番号</param>
    ''' <param name="gEHCD">複数選択の場合の終了保険者番号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KBN削(ByVal gTBL As String, ByVal gKbn As Integer, ByVal gNENDO As Date, ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gSEL As Integer, ByVal gSHCD As Integer, ByVal gEHCD As Integer) As Boolean

        '描画・トランザクション処理は、本関数呼出し側の責任

        Dim reader As OdbcDataReader = Nothing

        ' The result is True only when every delete statement ran. Any exception is logged and
        ' rethrown, so the caller's transaction is rolled back.
        KBN削 = False

        Dim sbSql As New System.Text.StringBuilder
        Dim sbDelete As New System.Text.StringBuilder

        '保健事業の対象となる保険者倍数分処理を実行する必要がある
        sbSql.Append("Select TCD, HCD From 保険者マスタ")
        sbSql.Append($" Where TCD = {gTCD}")
        If gSEL = 0 Then
            sbSql.Append($" And HCD = {gHCD}")
        Else
            sbSql.Append($" And SEL = 1")  '複数選択あり
        End If
        sbSql.Append($" And HCD Between {gSHCD} And {gEHCD}")
        sbSql.Append(" Order By HCD")
        sbSql.Append(";")

        Try
            reader = db.ExecuteSql2(sbSql.ToString, -1)

            ' One delete per insurer row. For example, gTBL "様式K", gKbn 3, TCD 13 and HCD 5
            ' produce "Delete From 様式K Where 年度 = '<gNENDO>' And 都道府県番号 = 13 And 保険者番号 = 5 And 区分
            ' = 3;".
            While reader.Read
                '削除処理
                sbDelete.Append($"Delete From {gTBL}")
                sbDelete.Append($" Where 年度 = '{gNENDO}' And 都道府県番号 = {reader("TCD")} And 保険者番号 = {reader("HCD")}")
                If gKbn > 0 Then
                    sbDelete.Append($" And 区分 = {gKbn.ToString}")
                End If
                sbDelete.Append(";")
                ' The reader returned for the delete statement is disposed at once, because only
                ' the statement's side effect matters.
                db.ExecuteSql2(sbDelete.ToString, -1).Dispose()
            End While

            reader.Dispose()

            KBN削 = True

        Catch ex As Exception
            LogWrite(NameOf(事業削除), Reflection.MethodInfo.GetCurrentMethod.Name, ex)
            Throw
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 存在チェック
    ''' </summary>
    ''' <param name="pKbn">1=有り, 0=無し</param>
    ''' <param name="pTable"></param>
    ''' <param name="pData"></param>
    ''' <param name="pCond"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Exist(ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, Optional ByVal pCond As String = "") As Boolean

        ' pKbn inverts the meaning. With 1 the result is True when the query returns any row; with
        ' any other value it is True when the query returns none. UpdateJigyouUmu calls it with 1
        ' to test whether a table still holds rows.
        Exist = False

        Dim SUB_NAME As String = Reflection.MethodInfo.GetCurrentMethod.Name

        Dim sSql As String = ""
        Dim dsList As OdbcDataReader

        ' pData, pTable and pCond are placed into the SQL as they are, so callers must pass ready
        ' SQL fragments, such as a condition with the year already quoted.
        sSql = "SELECT " & pData & " FROM " & pTable
        If pCond <> "" Then
            sSql = sSql & " WHERE " & pCond
        End If
        sSql = sSql & ";"

        Try
            dsList = db.ExecuteSql2(sSql, -1)
            If dsList.HasRows Then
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
            dsList.Dispose()

        Catch ex As Exception
            LogWrite(NameOf(事業削除), Reflection.MethodInfo.GetCurrentMethod.Name, ex)
            Throw New Exception($"{SUB_NAME} {ex.Message}", ex)
        End Try
    End Function

    ''' <summary>
    ''' ＹＭＤ加算
    ''' </summary>
    ''' <param name="pDate">加算するＹＭＤ</param>
    ''' <param name="KAZU">加算数値</param>
    ''' <param name="pYM">加算要素</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HidukeWA(ByVal pDate As String, ByVal KAZU As String, ByVal pYM As String) As Date

        Dim strDate As String = pDate
        Dim SUB_NAME As String = Reflection.MethodInfo.GetCurrentMethod.Name

        Try
            If pDate = "" Then
                HidukeWA = strDate
                Exit Function
            End If

            ' An 8-character date such as "20190301" is changed to "2019/03/01" before parsing.
            ' Other lengths go to DateTime.Parse unchanged.
            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If
            Dim bfdate As Date = DateTime.Parse(pDate)

            ' "Y" adds years and "M" adds months with KAZU converted implicitly; "D" adds
            ' CInt(KAZU) days. Any other pYM returns the parsed date unchanged; for example,
            ' ("20190301", "2", "M") gives 2019/05/01.
            If pYM = "Y" Then
                bfdate = bfdate.AddYears(KAZU)
            End If
            If pYM = "M" Then
                bfdate = bfdate.AddMonths(KAZU)
            End If
            If pYM = "D" Then
                bfdate = bfdate.AddDays(CInt(KAZU))
            End If

            ' The result is turned into its default string form and converted back to Date on
            ' return.
            strDate = bfdate.ToString
            HidukeWA = strDate

        Catch ex As Exception
            LogWrite(NameOf(事業削除), Reflection.MethodInfo.GetCurrentMethod.Name, ex)
            Throw New Exception($"{SUB_NAME} {ex.Message}", ex)
        Finally

        End Try

    End Function

    Private Function UpdateCyouJyoukyou(ByVal gNENDO As Date,
                                        ByVal gTCD As Integer,
                                        ByVal gHCD As Integer,
                                        ByVal gFLG As Integer,
                                        ByVal gSEL As Integer,
                                        ByVal gSHCD As Integer,
                                        ByVal gEHCD As Integer) As Boolean

        Dim readerList As OdbcDataReader = Nothing
        Dim SrcReader As OdbcDataReader = Nothing
        Dim bSuccess As Boolean = False

        Dim sbSql As New System.Text.StringBuilder
        Dim sbSrcSql As New System.Text.StringBuilder
        Dim sbSQL2 As New System.Text.StringBuilder
        Dim gMsg As String = String.Empty
        Dim idx As Integer = 0
        Dim gSyoriCnt As Integer = 0

        Dim FUNCTION_NAME As String = Reflection.MethodInfo.GetCurrentMethod.Name

        '市町村の場合、有無表を調状況Ｆに展開する
        If CType(Session("Param"), ClsCommon.Param_Struct).gken = "1" AndAlso Not KBKCL(gTCD, gNENDO) Then
            Return False
        End If

        ' Uses the same insurer selection as KBN削, but the caller passes 1 to 299 here, so only
        ' insurers in that HCD range are updated.
        sbSql.Append("Select TCD, HCD From 保険者マスタ")
        sbSql.Append($" Where TCD = {gTCD}")
        If gSEL = 0 Then
            sbSql.Append($" And HCD = {gHCD}")
        Else
            sbSql.Append($" And SEL = 1")  '複数選択あり
        End If
        sbSql.Append($" And HCD Between {gSHCD} And {gEHCD}")
        sbSql.Append(" Order By HCD")
        sbSql.Append(";")

        Try
            readerList = db.ExecuteSql2(sbSql.ToString, -1)

            While readerList.Read
                idx += 1

                sbSrcSql.Clear()
                ' Only the DIV 'J' status row of the year is updated. An insurer without such a
                ' row is skipped. Only the first matching row is read.
                sbSrcSql.Append("Select * From 調状況Ｆ")
                sbSrcSql.Append($" Where NENDO = '{gNENDO}' And TCD = {readerList("TCD")}")
                sbSrcSql.Append($" And HCD = '{readerList("HCD")}'")
                sbSrcSql.Append(" And DIV ='J'")
                sbSrcSql.Append(";")
                SrcReader = db.ExecuteSql2(sbSrcSql.ToString, -1)
                If SrcReader.HasRows Then
                    SrcReader.Read()
                    gSyoriCnt += 1
                    ' Compares the TOTAL that UpdateJigyouUmu has just written with 様式合計 in
                    ' 事様式選択表. For example, TOTAL 10 against 様式合計 10 keeps the check, print and
                    ' completion flags, while TOTAL 8 against 10 resets them to 0.
                    Dim bAllSelected As Boolean = ValidateTotalCount(SrcReader("NENDO"), SrcReader("TCD"), SrcReader("HCD"))

                    sbSQL2.Clear()
                    sbSQL2.Append("Update 調状況Ｆ SET")
                    ' These four flags are written back with the values they already hold, so they
                    ' stay unchanged in both cases.
                    sbSQL2.Append(String.Format(" 選択Ｆ = {0}, 前処理Ｆ = {1}, 画面Ｆ={2}, 更新Ｆ = {3}", SrcReader("選択Ｆ"), SrcReader("前処理Ｆ"), SrcReader("画面Ｆ"), SrcReader("更新Ｆ")))
                    If bAllSelected Then
                        sbSQL2.Append(String.Format(", ﾁｪｯｸＦ = {0}, 印刷Ｆ = {1}, ﾌﾛｯﾋﾟｨＦ = {2}, 完了Ｆ = {3}", SrcReader("ﾁｪｯｸＦ"), SrcReader("印刷Ｆ"), SrcReader("ﾌﾛｯﾋﾟｨＦ"), SrcReader("完了Ｆ")))
                    Else
                        sbSQL2.Append(", ﾁｪｯｸＦ = 0, 印刷Ｆ = 0, ﾌﾛｯﾋﾟｨＦ = 0, 完了Ｆ = 0")
                    End If
                    sbSQL2.Append(String.Format(", ﾁｪｯｸ未Ｆ = {0}, 集計Ｆ = {1}", SrcReader("ﾁｪｯｸ未Ｆ"), SrcReader("集計Ｆ")))
                    ' The check, print and report dates and times are always cleared, whatever the
                    ' count comparison gives.
                    sbSQL2.Append(", ﾁｪｯｸ日付 = Null, ﾁｪｯｸ時間 = Null, 印刷日付 = Null, 印刷時間 = Null")
                    sbSQL2.Append(", 報告日付 = Null, 報告時間 = Null")
                    sbSQL2.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And DIV = '{3}'", SrcReader("NENDO"), SrcReader("TCD"), SrcReader("HCD"), SrcReader("DIV")))
                    sbSQL2.Append(";")

                    ' When the counts differ, the year's '県への報告（成功）' entries in 調log情報 for 保健事業
                    ' are deleted. The condition has no TCD or HCD, so the entries of all insurers
                    ' for that year go.
                    If Not bAllSelected Then
                        sbSQL2.Append("Delete From 調log情報 Where NENDO1 ='" & gNENDO & "' And 業務 = '保健事業' And 動作内容 = '県への報告（成功）';")
                    End If

                    ' The update and the optional log delete are sent together in one ExecuteSql
                    ' call as statements separated by semicolons.
                    db.ExecuteSql(sbSQL2.ToString, -1)
                End If
                SrcReader.Dispose()
            End While

            readerList.Dispose()

            If String.IsNullOrEmpty(gMsg) Then
                bSuccess = True
            Else
                cm.LogWrite($"{FUNCTION_NAME} {gMsg}")
            End If

            UpdateCyouJyoukyou = bSuccess

        Catch ex As Exception
            LogWrite(NameOf(事業削除), Reflection.MethodInfo.GetCurrentMethod.Name, ex)
            Throw
        Finally

        End Try


    End Function

    ''' <summary>
    ''' 調状況Ｆに展開
    ''' </summary>
    ''' <param name="gTCD"></param>
    ''' <param name="gNENDO"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KBKCL(ByVal gTCD As Integer, ByVal gNENDO As Date) As Boolean

        Dim gsqlstr As String = ""
        Dim dslist As OdbcDataReader = Nothing
        Dim cm As ClsCommon = New ClsCommon

        Dim sub_name As String = Reflection.MethodInfo.GetCurrentMethod.Name

        Try

            '対象保険者の取得
            gsqlstr = ""
            ' Selects the prefecture-level 保険者マスタ rows, those with HCD 0. Each row found has its
            ' 調状県Ｆ DIV 'J' flags reset for the year. When no such row exists nothing is changed,
            ' and the method still returns True.
            gsqlstr = gsqlstr & " SELECT * FROM 保険者マスタ"
            gsqlstr = gsqlstr & "  WHERE TCD=" & gTCD & " AND HCD=0"
            dslist = db.ExecuteSql2(gsqlstr, -1)

            If dslist.HasRows Then
                While dslist.Read
                    gsqlstr = ""
                    gsqlstr = gsqlstr & "UPDATE 調状県Ｆ"
                    gsqlstr = gsqlstr & "   SET 保険者Ｆ = 0"
                    gsqlstr = gsqlstr & "      ,ﾁｪｯｸＦ   = 0"
                    gsqlstr = gsqlstr & "      ,集計Ｆ   = 0"
                    gsqlstr = gsqlstr & "      ,印刷Ｆ   = 0"
                    gsqlstr = gsqlstr & "      ,ﾌﾛｯﾋﾟｨＦ = 0"
                    gsqlstr = gsqlstr & "      ,完了Ｆ   = 0"
                    gsqlstr = gsqlstr & "      ,ﾁｪｯｸ日付 = Null"
                    gsqlstr = gsqlstr & "      ,ﾁｪｯｸ時間 = Null"
                    gsqlstr = gsqlstr & "      ,印刷日付 = Null"
                    gsqlstr = gsqlstr & "      ,印刷時間 = Null"
                    gsqlstr = gsqlstr & " WHERE NENDO = '" & gNENDO & "'"
                    gsqlstr = gsqlstr & "   AND TCD  = " & dslist("TCD")
                    gsqlstr = gsqlstr & "   AND HCD  = " & dslist("HCD")
                    gsqlstr = gsqlstr & "   AND DIV  = 'J'"
                    ' When ExecuteSql5 returns 0 for the UPDATE, an INSERT with the same zeroed
                    ' flags and Null dates follows. Either way the row ends up in the reset state.
                    If db.ExecuteSql5(gsqlstr, -1) = 0 Then
                        gsqlstr = ""
                        gsqlstr = gsqlstr & "INSERT INTO 調状県Ｆ"
                        gsqlstr = gsqlstr & "  ("
                        gsqlstr = gsqlstr & "   NENDO"
                        gsqlstr = gsqlstr & "  ,TCD"
                        gsqlstr = gsqlstr & "  ,HCD"
                        gsqlstr = gsqlstr & "  ,DIV"
                        gsqlstr = gsqlstr & "  ,保険者Ｆ"
                        gsqlstr = gsqlstr & "  ,ﾁｪｯｸＦ"
                        gsqlstr = gsqlstr & "  ,集計Ｆ"
                        gsqlstr = gsqlstr & "  ,印刷Ｆ"
                        gsqlstr = gsqlstr & "  ,ﾌﾛｯﾋﾟｨＦ"
                        gsqlstr = gsqlstr & "  ,完了Ｆ"
                        gsqlstr = gsqlstr & "  ,ﾁｪｯｸ日付"
                        gsqlstr = gsqlstr & "  ,ﾁｪｯｸ時間"
                        gsqlstr = gsqlstr & "  ,印刷日付"
                        gsqlstr = gsqlstr & "  ,印刷時間"
                        gsqlstr = gsqlstr & ") Values  ("
                        gsqlstr = gsqlstr & "'" & gNENDO & "'"
                        gsqlstr = gsqlstr & "," & dslist("TCD")
                        gsqlstr = gsqlstr & "," & dslist("HCD")
                        gsqlstr = gsqlstr & ",'J'"
                        gsqlstr = gsqlstr & ",0"
                        gsqlstr = gsqlstr & ",0"
                        gsqlstr = gsqlstr & ",0"
                        gsqlstr = gsqlstr & ",0"
                        gsqlstr = gsqlstr & ",0"
                        gsqlstr = gsqlstr & ",0"
                        gsqlstr = gsqlstr & ",Null"
                        gsqlstr = gsqlstr & ",Null"
                        gsqlstr = gsqlstr & ",Null"
                        gsqlstr = gsqlstr & ",Null"
                        gsqlstr = gsqlstr & ")"
                        db.ExecuteSql5(gsqlstr, -1)
                    End If
                End While
            End If
            dslist.Dispose()

            ' Returns True or throws, because the Catch below rethrows after logging.
            Return True

        Catch ex As Exception
            LogWrite(NameOf(事業削除), Reflection.MethodInfo.GetCurrentMethod.Name, ex)
            Throw
        Finally

        End Try

    End Function

    ''' <summary>
    ''' 選択された事業を有無表に反映する
    ''' </summary>
    ''' <param name="gNENDO"></param>
    ''' <param name="gTCD"></param>
    ''' <param name="gHCD"></param>
    ''' <param name="g選択">1=複数保険者選択, 他=複数選択なし</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateJigyouUmu(ByVal gNENDO As Date,
                                   ByVal gTCD As Integer,
                                   ByVal gHCD As Integer,
                                   ByVal g選択 As Integer) As Boolean

        Const SUB_NAME As String = NameOf(UpdateJigyouUmu)

        Dim sbSql As New System.Text.StringBuilder
        Dim readerList As OdbcDataReader = Nothing
        Dim SrcReader As OdbcDataReader = Nothing
        Dim cm As ClsCommon = New ClsCommon
        Dim ErrMsg As String = String.Empty '各様式でのエラーメッセージをため込む改行コードもココに含めること
        Dim bIsSuccess As Boolean = False
        Dim DefSettingList As New List(Of DefSettingFlag)

        ' Maps each table and 区分 to a flag column number: 様式30 区分 1 to 24 become FLG01 to FLG24,
        ' 様式0J with no 区分 filter becomes FLG25, 様式K 区分 1 to 10 become FLG26 to FLG35, and 様式L with
        ' no filter becomes FLG36.
        DefSettingList.Add(New DefSettingFlag("様式30", 1, 1))
        DefSettingList.Add(New DefSettingFlag("様式30", 2, 2))
        DefSettingList.Add(New DefSettingFlag("様式30", 3, 3))
        DefSettingList.Add(New DefSettingFlag("様式30", 4, 4))
        DefSettingList.Add(New DefSettingFlag("様式30", 5, 5))
        DefSettingList.Add(New DefSettingFlag("様式30", 6, 6))
        DefSettingList.Add(New DefSettingFlag("様式30", 7, 7))
        DefSettingList.Add(New DefSettingFlag("様式30", 8, 8))
        DefSettingList.Add(New DefSettingFlag("様式30", 9, 9))
        DefSettingList.Add(New DefSettingFlag("様式30", 10, 10))
        DefSettingList.Add(New DefSettingFlag("様式30", 11, 11))
        DefSettingList.Add(New DefSettingFlag("様式30", 12, 12))
        DefSettingList.Add(New DefSettingFlag("様式30", 13, 13))
        DefSettingList.Add(New DefSettingFlag("様式30", 14, 14))
        DefSettingList.Add(New DefSettingFlag("様式30", 15, 15))
        DefSettingList.Add(New DefSettingFlag("様式30", 16, 16))
        DefSettingList.Add(New DefSettingFlag("様式30", 17, 17))
        DefSettingList.Add(New DefSettingFlag("様式30", 18, 18))
        DefSettingList.Add(New DefSettingFlag("様式30", 19, 19))
        DefSettingList.Add(New DefSettingFlag("様式30", 20, 20))
        DefSettingList.Add(New DefSettingFlag("様式30", 21, 21))
        DefSettingList.Add(New DefSettingFlag("様式30", 22, 22))
        DefSettingList.Add(New DefSettingFlag("様式30", 23, 23))
        DefSettingList.Add(New DefSettingFlag("様式30", 24, 24))
        DefSettingList.Add(New DefSettingFlag("様式0J", 0, 25))
        DefSettingList.Add(New DefSettingFlag("様式K", 1, 26))
        DefSettingList.Add(New DefSettingFlag("様式K", 2, 27))
        DefSettingList.Add(New DefSettingFlag("様式K", 3, 28))
        DefSettingList.Add(New DefSettingFlag("様式K", 4, 29))
        DefSettingList.Add(New DefSettingFlag("様式K", 5, 30))
        DefSettingList.Add(New DefSettingFlag("様式K", 6, 31))
        DefSettingList.Add(New DefSettingFlag("様式K", 7, 32))
        DefSettingList.Add(New DefSettingFlag("様式K", 8, 33))
        DefSettingList.Add(New DefSettingFlag("様式K", 9, 34))
        DefSettingList.Add(New DefSettingFlag("様式K", 10, 35))
        DefSettingList.Add(New DefSettingFlag("様式L", 0, 36))

        UpdateJigyouUmu = False

        Try

            '保険者一覧の取得
            sbSql.Append("Select TCD, HCD From 保険者マスタ")
            sbSql.Append($" Where TCD = {gTCD}")
            If g選択 = 0 Then
                sbSql.Append($" And HCD = {gHCD}")
            Else
                ' In multi-selection mode the range is fixed at StHcd全 to EdHcd全, not passed in,
                ' so every SEL = 1 insurer from 1 to 887 is recomputed.
                sbSql.Append($" And SEL = 1 And HCD Between {StHcd全} And {EdHcd全}")  '複数選択あり
            End If
            sbSql.Append(" Order By HCD")
            sbSql.Append(";")
            readerList = db.ExecuteSql2(sbSql.ToString, -1)

            If readerList.HasRows Then
                While readerList.Read()
                    sbSql.Clear()
                    sbSql.Append("SELECT * FROM 事業有無表 as t1")
                    sbSql.Append($" WHERE t1.NENDO = '{gNENDO}' AND t1.TCD = {gTCD} AND t1.HCD = {readerList("HCD")}")
                    sbSql.Append(";")
                    ' Only existing 事業有無表 rows are updated. An insurer without a row for the year
                    ' gets no row created.
                    SrcReader = db.ExecuteSql2(sbSql.ToString, -1)
                    If SrcReader.HasRows Then
                        While SrcReader.Read()
                            Dim i As Integer = 0
                            sbSql.Clear()
                            sbSql.Append("UPDATE 事業有無表 SET")
                            sbSql.Append($" NENDO='{gNENDO}', TCD={SrcReader("TCD")}, HCD={SrcReader("HCD")}")
                            Dim mstSQL As String = String.Empty
                            ' For each mapping, Exist tests whether the insurer still has rows in
                            ' that table for the year, plus 区分 when it is not 0, and writes 1 or 0
                            ' into FLGnn. For example, if only 様式30 区分 2 and 様式L remain, FLG02 and
                            ' FLG36 become 1 and TOTAL becomes 2.
                            For Each target In DefSettingList
                                ' PadLeft gives two-digit column names, for example 5 becomes
                                ' "FLG05" and 25 becomes "FLG25".
                                sbSql.Append($", FLG{target._FlgNo.ToString.PadLeft(2, "0"c)} = ")
                                mstSQL = $"年度 = '{gNENDO}' And 都道府県番号 = {SrcReader("TCD")} And 保険者番号 = {SrcReader("HCD")}"
                                If target._Kbn <> 0 Then
                                    mstSQL &= $" And 区分 = {target._Kbn}"
                                End If
                                If Exist(1, target._TargetTable, "保険者番号", mstSQL) Then
                                    sbSql.Append("1")
                                    i += 1
                                Else
                                    sbSql.Append("0")
                                End If
                            Next
                            'ループ外で制御する 様式N,Oが存在となっている部分を「0」で上書きする
                            For j As Integer = 37 To 50
                                sbSql.Append($", FLG{j.ToString.PadLeft(2, "0"c)} = 0")
                            Next
                            ' TOTAL is the count of flags set to 1 in this pass.
                            ' ValidateTotalCount later compares it with 様式合計.
                            sbSql.Append($", TOTAL = {i.ToString}")
                            sbSql.Append($" WHERE NENDO = '{gNENDO}' AND TCD = {SrcReader("TCD")} AND HCD = {SrcReader("HCD")}")
                            sbSql.Append(";")

                            db.ExecuteSql5(sbSql.ToString(), -1)
                        End While
                    End If
                    SrcReader.Dispose()
                End While
                readerList.Dispose()
            End If

            If String.IsNullOrEmpty(ErrMsg) Then
                bIsSuccess = True
            End If

            UpdateJigyouUmu = bIsSuccess

            Exit Function

        Catch ex As Exception
            ' Exceptions are logged but not rethrown, so the method returns False, which is the
            ' value set before the Try, and the caller reports that 事業有無表 was not updated.
            LogWrite(NameOf(事業削除), Reflection.MethodInfo.GetCurrentMethod.Name, ex)
        Finally

        End Try
        UpdateJigyouUmu = UpdateJigyouUmu

    End Function

    ''' <summary>
    ''' 有無表と様式選択表に登録されている様式数が一致しているかを返す
    ''' </summary>
    ''' <param name="gNENDO"></param>
    ''' <param name="gTCD"></param>
    ''' <param name="gHCD"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ValidateTotalCount(ByVal gNENDO As Date,
                                        ByVal gTCD As Integer,
                                        ByVal gHCD As Integer) As Boolean

        Dim sbSQL As String = String.Empty
        Dim sbSQL2 As String = String.Empty
        Dim ReaderList As OdbcDataReader = Nothing
        Dim SubReader As OdbcDataReader = Nothing
        Dim FUNCTION_NAME As String = Reflection.MethodInfo.GetCurrentMethod.Name
        Dim DbErrorMessage As String = String.Empty

        ValidateTotalCount = False

        Try
            ' Reads the year's 事業有無表 and 事様式選択表 rows for one insurer and checks only the first row
            ' of each.
            sbSQL = String.Format("SELECT * FROM 事業有無表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
            sbSQL2 = String.Format("SELECT * FROM 事様式選択表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
            ReaderList = db.ExecuteSql2(sbSQL, -1)
            If ReaderList.HasRows Then
                ReaderList.Read()
                SubReader = db.ExecuteSql2(sbSQL2, -1)
                If SubReader.HasRows Then
                    SubReader.Read()
                    ' The two column values are compared with late binding, so a TOTAL of 10 and a
                    ' 様式合計 of 10 give True. A null in either column makes this line throw, and the
                    ' Catch below leaves the result False.
                    If ReaderList("TOTAL") = SubReader("様式合計") Then
                        ValidateTotalCount = True
                    End If
                Else
                    DbErrorMessage = String.Format("事様式選択表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
                End If
            Else
                DbErrorMessage = String.Format("事業有無表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
            End If
        Catch ex As Exception
            LogWrite(NameOf(事業削除), FUNCTION_NAME, ex)
        Finally
            If SubReader IsNot Nothing Then SubReader.Dispose()
            If ReaderList IsNot Nothing Then ReaderList.Dispose()
        End Try

        ' A missing row in either table is written to the text log and counts as a mismatch, so
        ' UpdateCyouJyoukyou then resets the flags.
        If Not String.IsNullOrEmpty(DbErrorMessage) Then
            cm.LogWrite($"{FUNCTION_NAME} {DbErrorMessage}")
            ValidateTotalCount = False
        End If
    End Function

    ''' <summary>
    ''' 例外ログ出力
    ''' </summary>
    ''' <param name="ClassName">例外発生箇所クラス名</param>
    ''' <param name="FunctionName">例外発生箇所関数名</param>
    ''' <param name="ex">Exceptionオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        ' Builds one log line with client address, browser, session ID, user, class, method,
        ' exception source and message.
        Dim UserIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim UserBrowser As String = Request.Browser.Browser & Request.Browser.Version
        Dim Ssid As String = String.Empty
        Dim uid As String = guserid
        Dim strMsg As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        ' guserid is replaced by Session("USERID") only when it is exactly the empty string. A
        ' Nothing guserid is kept as it is.
        If String.Empty.Equals(uid) AndAlso Session("USERID") IsNot Nothing Then
            uid = CStr(Session("USERID"))
        End If

        If Session IsNot Nothing Then Ssid = Session.SessionID
        cm.LogWrite(String.Format(strMsg, UserIP, UserBrowser, Ssid, uid, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub

    ''' <summary>
    ''' システムロック情報取得(中間サーバー処理年月)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function SysLock_Get() As Integer

        Dim db As New OdbcDbIf
        Dim ds As System.Data.Odbc.OdbcDataReader = Nothing
        Dim gsqlstr As String = ""
        Dim gCHJIG_YM As String = ""

        SysLock_Get = 0

        Try
            '県データベース接続
            db.ConnectKyo("klkyo", "kokuho", "YOUR_DB_PASSWORD", -1)

            ' Reads the lock year for this prefecture from KLSYSLOCK where CHJIG = 1, using the
            ' HCD of the user's own KLUSER row, with single quotes in the ID doubled.
            gsqlstr = ""
            gsqlstr = gsqlstr & " select"
            gsqlstr = gsqlstr & " CHJIG_YM"
            gsqlstr = gsqlstr & " from KLSYSLOCK"
            gsqlstr = gsqlstr & " where CHJIG = 1"
            gsqlstr = gsqlstr & "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            gsqlstr = gsqlstr & "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            gsqlstr = gsqlstr & ";"
            ds = db.ExecuteSql2(gsqlstr, -1)
            If ds.HasRows Then
                ds.Read()
                If Not IsDBNull(ds("CHJIG_YM")) Then
                    ' The column value gets "/01/01" appended, so "2019" becomes "2019/01/01".
                    gCHJIG_YM = ds("CHJIG_YM") & "/01/01"
                Else
                    gCHJIG_YM = ""
                End If
                ' NULL, a value that does not parse as a date, or no matching row count as unlocked
                ' (0); an exception counts as locked (1).
                If Not IsDate(gCHJIG_YM) Then
                    SysLock_Get = 0
                ElseIf Date.Parse(gCHJIG_YM) >= gﾈﾝﾄﾞ Then
                    SysLock_Get = 1
                Else
                    SysLock_Get = 0
                End If
            Else
                SysLock_Get = 0
            End If

            Exit Function

        Catch ex As Exception
            SysLock_Get = 1
            Exit Function
        Finally
            If ds IsNot Nothing Then
                ds.Dispose()
            End If
            db.Dispose()
            db.Disconnect()
        End Try

    End Function

#Region "Code Blocks"
    ''' <summary>
    ''' 保健事業の削除対象テーブル名を保持する
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure ControlTargetTableInfo
        ''' <summary>
        ''' _Id must equal the ID of a CheckBox on the page, because every loop looks it up with
        ''' FindControl and casts the result.
        ''' </summary>
        Public _Id As String
        Public _YoshikiName As String
        ''' <summary>
        ''' Each table in this list is passed to KBN削 with the same _Kbn, and 0 means no 区分 filter.
        ''' </summary>
        Public _TableNames As List(Of String)
        Public _Kbn As Integer
        Public Sub New(Id As String, YoshikiName As String, TableNames As List(Of String), Kbn As Integer)
            _Id = Id
            _YoshikiName = YoshikiName
            _TableNames = TableNames
            _Kbn = Kbn
        End Sub
    End Structure

    Private Structure DefSettingFlag
        Public _TargetTable As String
        Public _Kbn As Integer
        ''' <summary>
        ''' Rendered as the two-digit column FLGnn in UpdateJigyouUmu. _Kbn 0 means no 区分 filter in
        ''' the Exist condition.
        ''' </summary>
        Public _FlgNo As Integer
        Public Sub New(TargetTable As String, Kbn As Integer, FlagNo As Integer)
            _TargetTable = TargetTable
            _Kbn = Kbn
            _FlgNo = FlagNo
        End Sub
    End Structure

    ''' <summary>
    ''' チェックボックスの状態を保持するための構造体
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure CheckBoxStatusInfo
        ''' <summary>
        ''' チェックボックスのID
        ''' </summary>
        ''' <remarks></remarks>
        Public _Id As String
        ''' <summary>
        ''' チェックボックスのText
        ''' </summary>
        ''' <remarks></remarks>
        Public _Text As String
        ''' <summary>
        ''' チェックボックスの状態
        ''' </summary>
        ''' <remarks></remarks>
        Public _Checked As Boolean
        ''' <summary>
        ''' Only _Id and _Checked are used on restore. _Text is saved but never applied.
        ''' </summary>
        Public Sub New(Id As String, Text As String, Checked As Boolean)
            _Id = Id
            _Text = Text
            _Checked = Checked
        End Sub
    End Structure
#End Region


End Class
