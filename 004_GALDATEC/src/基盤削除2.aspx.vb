' Deletes insurance-base (保険基盤) data for the session's year, prefecture and insurer, or, in
' multi-insurer mode, for every insurer whose 保険者マスタ.SEL is 1. Page_Load copies the session
' Param_Struct into fields and restores a list of form rows kept in Session("UpdateTableInfoTbl");
' each row is a checkbox id, a display name and the tables behind it. Prs_ボタンCtrl then sets button
' state on every request. The delete button runs KBN削 over every table of each checked row inside
' one transaction, then recomputes 基盤有無表 with UpdateKibanUmu and uses the new totals in
' UpdateCyouJyoukyou to keep or reset 調状況Ｆ flags. Checkbox states are parked in the session around
' a trip to 複数選択.aspx, and 状況有無 deletes progress rows outright.
Imports System.Data.Odbc
Imports System.Drawing
Imports System.Reflection
Imports System.Text
Imports GALDATEC.ClsCommon
Imports System.Web.UI.WebControls

Public Class 基盤削除2
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Per-request copies of the session Param_Struct, refilled on every Page_Load. A new page
    ''' instance is built for each request, so none of these fields carry values from one postback
    ''' to the next.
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
    ''' cm serves name lookups, wareki conversion and log writing. pm is the session parameter
    ''' block. db is the page-wide connection used by the delete path and its helper functions.
    ''' </summary>
    Private cm As New ClsCommon
    Private pm As Param_Struct
    Private db As OdbcDbIf = New OdbcDbIf
    ''' <summary>
    ''' Set by DbOpen and cleared by DbClose; 削除実行_Click closes the connection in its Finally block
    ''' only while this is True.
    ''' </summary>
    Private ConFlg As Boolean = False

    '一覧行を格納
    Private DeleteTableInfoTbl As List(Of ControlTargetTableInfo) = New List(Of ControlTargetTableInfo)

    ''' <summary>
    ''' Snapshot of checkbox states, built by SaveCheckBoxStatus and replaced wholesale by the
    ''' session copy in LoadCheckBoxStatus.
    ''' </summary>
    Private CheckBoxStatusTbl As List(Of CheckBoxStatusInfo) = New List(Of CheckBoxStatusInfo)

    ''' <summary>
    ''' Insurer-number (HCD) ranges used to filter 保険者マスタ. The whole range 1–887 bounds the table
    ''' deletes and the multi-insurer 基盤有無表 refresh. The municipal range 1–299 bounds the 調状況Ｆ
    ''' update.
    ''' </summary>
    Const StHcd全 As Integer = 1
    Const EdHcd全 As Integer = 887
    '市町村対象
    Const StHcd市 As Integer = 1
    Const EdHcd市 As Integer = 299
    '組合対象
    Const StHcd組 As Integer = 300
    Const EdHcd組 As Integer = 887

    Private Const cSystemTypeValue_shicyouson = "0"
    Private Const cSystemTypeValue_todoufuken = "1"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'セッション (変数をセッションに入れる)
        If Session("Param") Is Nothing Then
            ' Response.Redirect with a single argument ends the response, so the code below runs
            ' only when a Param block exists.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), Param_Struct)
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

        '一覧行を初期化する場合はコチラ
        If Session("UpdateTableInfoTbl") Is Nothing Then
            ' The list is built only on the first visit and then kept in the session. Each _Id
            ' must match a CheckBox on the page: every loop casts Page.FindControl(_Id), and a
            ' missing control gives Nothing and a NullReferenceException on first use. One row can
            ' stand for several tables, and all of them are deleted together when its checkbox is
            ' ticked.
            DeleteTableInfoTbl.Clear()
            With DeleteTableInfoTbl
                .Add(New ControlTargetTableInfo("Y0211F", "様式第2-1号附表(その1)", New List(Of String)({"様式21HF12", "様式21HF13", "様式21HF1"})))                     '  1
                .Add(New ControlTargetTableInfo("Y0212F", "様式第2-1号附表(その2)", New List(Of String)({"様式21HF2"})))                                             '  2
                .Add(New ControlTargetTableInfo("Y0213F", "様式第2-1号附表(その3)", New List(Of String)({"様式21HF3", "様式21HF32"})))                               '  3
                .Add(New ControlTargetTableInfo("Y0214F", "様式第2-1号附表(その4)", New List(Of String)({"様式21HF4", "様式21HF42", "様式21HF43"})))                 '  4
                .Add(New ControlTargetTableInfo("Y0221F", "様式第2-2号附表(その1)", New List(Of String)({"様式22HF1", "様式22HF12", "様式22HF13"})))                 '  5
                .Add(New ControlTargetTableInfo("Y0222F", "様式第2-2号附表(その2)", New List(Of String)({"様式22HF2"})))                                             '  6
                .Add(New ControlTargetTableInfo("Y0223F", "様式第2-2号附表(その3)", New List(Of String)({"様式22HF3", "様式22HF32"})))                               '  7
                .Add(New ControlTargetTableInfo("Y0224F", "様式第2-2号附表(その4)", New List(Of String)({"様式22HF4", "様式22HF42", "様式22HF43"})))                 '  8
                .Add(New ControlTargetTableInfo("Y0231F", "様式第2-3号附表(その1)", New List(Of String)({"様式23HF01", "様式23HF012"})))                            '  9
                .Add(New ControlTargetTableInfo("Y0232F", "様式第2-3号附表(その2)", New List(Of String)({"様式23HF02"})))                                            ' 10
                .Add(New ControlTargetTableInfo("Y0233F", "様式第2-3号附表(その3)", New List(Of String)({"様式23HF03"})))                                            ' 11
                .Add(New ControlTargetTableInfo("Y0234F", "様式第2-3号附表(その4)", New List(Of String)({"様式23HF04", "様式23HF042"})))                              ' 12
                .Add(New ControlTargetTableInfo("Y0241F", "様式第2-4号附表(その1)", New List(Of String)({"様式24HF012", "様式24HF013", "様式24HF01"})))                 ' 13
                .Add(New ControlTargetTableInfo("Y0242F", "様式第2-4号附表(その2)", New List(Of String)({"様式24HF02"})))                                             ' 14
                .Add(New ControlTargetTableInfo("Y0243F", "様式第2-4号附表(その3)", New List(Of String)({"様式24HF03", "様式24HF032"})))                               ' 15
                .Add(New ControlTargetTableInfo("Y0244F", "様式第2-4号附表(その4)", New List(Of String)({"様式24HF04", "様式24HF042", "様式24HF043"})))                 ' 16
                .Add(New ControlTargetTableInfo("Y0251F", "様式第2-5号附表(その1)", New List(Of String)({"様式24HF1"})))                                             ' 17
                .Add(New ControlTargetTableInfo("Y0252F", "様式第2-5号附表(その2)", New List(Of String)({"様式24HF2"})))                                             ' 18

                .Add(New ControlTargetTableInfo("Y0211FN", "様式第2-1号附表(その1) 続き", New List(Of String)({"様式21HF1N", "様式21HF12N", "様式21HF13N"})))
                .Add(New ControlTargetTableInfo("Y0212FN", "様式第2-1号附表(その2) 続き", New List(Of String)({"様式21HF2N"})))
                .Add(New ControlTargetTableInfo("Y0213FN", "様式第2-1号附表(その3) 続き", New List(Of String)({"様式21HF3N", "様式21HF32N"})))
                .Add(New ControlTargetTableInfo("Y0214FN", "様式第2-1号附表(その4) 続き", New List(Of String)({"様式21HF4N", "様式21HF42N", "様式21HF43N"})))
                .Add(New ControlTargetTableInfo("Y0221FN", "様式第2-2号附表(その1) 続き", New List(Of String)({"様式22HF1N", "様式22HF12N", "様式22HF13N"})))
                .Add(New ControlTargetTableInfo("Y0222FN", "様式第2-2号附表(その2) 続き", New List(Of String)({"様式22HF2N"})))
                .Add(New ControlTargetTableInfo("Y0223FN", "様式第2-2号附表(その3) 続き", New List(Of String)({"様式22HF3N", "様式22HF32N"})))
                .Add(New ControlTargetTableInfo("Y0224FN", "様式第2-2号附表(その4) 続き", New List(Of String)({"様式22HF4N", "様式22HF42N", "様式22HF43N"})))
                .Add(New ControlTargetTableInfo("Y0231FN", "様式第2-3号附表(その1) 続き", New List(Of String)({"様式23HF01N", "様式23HF012N"})))
                .Add(New ControlTargetTableInfo("Y0232FN", "様式第2-3号附表(その2) 続き", New List(Of String)({"様式23HF02N"})))
                .Add(New ControlTargetTableInfo("Y0233FN", "様式第2-3号附表(その3) 続き", New List(Of String)({"様式23HF03N"})))
                .Add(New ControlTargetTableInfo("Y0234FN", "様式第2-3号附表(その4) 続き", New List(Of String)({"様式23HF04N", "様式23HF042N"})))
                .Add(New ControlTargetTableInfo("Y0241FN", "様式第2-4号附表(その1) 続き", New List(Of String)({"様式24HF012N", "様式24HF013N", "様式24HF01N"})))
                .Add(New ControlTargetTableInfo("Y0242FN", "様式第2-4号附表(その2) 続き", New List(Of String)({"様式24HF02N"})))
                .Add(New ControlTargetTableInfo("Y0243FN", "様式第2-4号附表(その3) 続き", New List(Of String)({"様式24HF03N", "様式24HF032N"})))
                .Add(New ControlTargetTableInfo("Y0244FN", "様式第2-4号附表(その4) 続き", New List(Of String)({"様式24HF04N", "様式24HF042N", "様式24HF043N"})))
                .Add(New ControlTargetTableInfo("Y0251FN", "様式第2-5号附表(その1) 続き", New List(Of String)({"様式24HF1N"})))

                .Add(New ControlTargetTableInfo("Y02", "様式第2-1号", New List(Of String)({"様式2H"})))                                                              ' 19
                .Add(New ControlTargetTableInfo("Y022", "様式第2-2号", New List(Of String)({"様式22H"})))                                                           ' 20
                .Add(New ControlTargetTableInfo("Y023", "様式第2-3号", New List(Of String)({"様式23H0"})))                                                          ' 21
                .Add(New ControlTargetTableInfo("Y024", "様式第2-4号", New List(Of String)({"様式24H0"})))                                                          ' 22
                .Add(New ControlTargetTableInfo("Y025", "様式第2-5号", New List(Of String)({"様式24H"})))                                                           ' 23
                .Add(New ControlTargetTableInfo("Y01", "様式第2", New List(Of String)({"様式1H"})))                                                                 ' 24
                .Add(New ControlTargetTableInfo("Y03", "様式第7", New List(Of String)({"様式3H"})))                                                                 ' 25
            End With
            '一覧行を保存
            Session("UpdateTableInfoTbl") = DeleteTableInfoTbl
        Else
            ' Later requests reuse the session copy, so edits to the list above take effect only
            ' after 終了_Click removes the key or the session ends.
            DeleteTableInfoTbl = CType(Session("UpdateTableInfoTbl"), List(Of ControlTargetTableInfo))
        End If

        If Not IsPostBack Then
            '画面表示サイズに伴い
            NENDO.ReadOnly = True
            ' The ID and name boxes are display-only. They are filled once here, and view state
            ' keeps their values on postbacks.
            TCD.ReadOnly = True
            TNM.ReadOnly = True
            HNM.ReadOnly = True

            '年度名称の設定
            NENDO.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度"
            '都道府県
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            ' Codes are zero-padded before the lookup, for example prefecture 5 shows as "05" and
            ' insurer 7 as "007". The padded text is also used inside the lookup condition.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + TCD.Text, "")
            '保険者
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " + HCD.Text, "")
            'タイトル
            Label1.Text = "調交　保険基盤データ削除"

            複保.Visible = False
            複数保険者.Visible = False
            '健保のみ表示
            If gken.Equals("1") Then
                複保.Visible = True
                複保.AutoPostBack = True
                複数保険者.Visible = True

                ' Restores the state saved before the jump to 複数選択.aspx. The saved state includes
                ' 複保 itself, which is why this runs before the 複保.Checked test below that blanks
                ' the insurer code.
                LoadCheckBoxStatus()
            End If

            削除実行.OnClientClick = "return confirm('選択されている様式を削除しますか？');"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"

            '複数処理
            If 複保.Checked Then
                ' In multi-insurer mode no single insurer applies. HNM still gets non-empty text,
                ' which lets 状況有無_Click pass its empty-name check.
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If
        End If

        ' Runs on every request, postbacks included. By this point the posted checkbox values are
        ' already loaded, so the delete button reflects the current ticks.
        Prs_ボタンCtrl()

    End Sub

    ''' <summary>
    ''' Re-enables every row checkbox in black with AutoPostBack on, so each tick posts back and
    ''' SEL_CheckedChanged refreshes the delete button. Distinct compares the structures field by
    ''' field; since every _Id differs, all rows stay.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOn()
        For Each 一覧行 In DeleteTableInfoTbl.Distinct
            Dim チェックボックス = CType(Page.FindControl(一覧行._Id), CheckBox)
            チェックボックス.Enabled = True
            チェックボックス.ForeColor = Color.Black
            チェックボックス.AutoPostBack = True
        Next
    End Sub

    ''' <summary>
    ''' Same loop as Prs_ボタンCtrlOn but paints the checkboxes gray and leaves AutoPostBack untouched;
    ''' they stay enabled.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOff()
        For Each 一覧行 In DeleteTableInfoTbl.Distinct
            Dim チェックボックス = CType(Page.FindControl(一覧行._Id), CheckBox)
            チェックボックス.Enabled = True
            チェックボックス.ForeColor = Color.Gray
        Next
    End Sub

    ''' <summary>
    ''' Central refresh of button state. 全選択_Click calls it before ticking boxes, so every row is
    ''' enabled and counts as tickable.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()
        Prs_ボタンCtrlOn()

        ' The multi-insurer selection button exists only for gken "1". It is usable, and shown
        ' green, only while 複保 is ticked.
        If gken.Equals("1") Then
            複数保険者.Enabled = IIf(複保.Checked = True, True, False)
            複数保険者.ForeColor = IIf(複保.Checked = True, Color.Green, Color.Gray)
        End If

        削除実行.Visible = True
        状況有無.Visible = True

        '令和2年度モードでは使用不可
        If gopt3 = "1" Or gopt3 = "2" Then
            ' With gopt3 at "1" or "2", SysLock_Get returning 1 hides both the delete and
            ' clear-progress buttons. Any other gopt3 value skips the lock lookup entirely.
            If SysLock_Get() = 1 Then
                削除実行.Visible = False
                状況有無.Visible = False
            End If
        End If

        ' Always last, so the delete button's Enabled state follows the ticks even after the
        ' visibility changes above.
        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' Enables the delete button, in red, only when at least one row checkbox is ticked. Otherwise
    ''' it disables the button and paints it gray. The loop stops at the first tick it finds.
    ''' </summary>
    Private Sub SetDelButtonStatus()

        Dim AnyChecked As Boolean = False
        For Each 一覧行 In DeleteTableInfoTbl
            Dim チェックボックス = CType(Page.FindControl(一覧行._Id), CheckBox)

            If チェックボックス.Checked Then
                AnyChecked = True
                Exit For
            End If
        Next

        If AnyChecked Then
            削除実行.Enabled = True
            削除実行.ForeColor = Color.Red

        Else
            削除実行.Enabled = False
            削除実行.ForeColor = Color.Gray
        End If

    End Sub

    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click

        ' gSEL is 1 in multi-insurer mode. The helpers then select insurers by SEL = 1 rather than
        ' by the session insurer number.
        Dim gSEL As Integer = 0
        If 複保.Checked = True Then
            gSEL = 1
        End If

        Dim methodName As String = MethodBase.GetCurrentMethod().Name
        Dim errorMessage As String

        Try
            ' All table deletes share one transaction, so a failure in any KBN削 call reaches the
            ' Catch, which rolls the deletes back.
            DbOpen()
            db.BeginTransaction()

            For Each 一覧行 In DeleteTableInfoTbl.Distinct
                Dim チェックボックス = CType(Page.FindControl(一覧行._Id), CheckBox)
                If チェックボックス.Checked Then
                    For Each 削除対象 In 一覧行._TableNames
                        ' The full range 1–887 is passed here. Each table named by a checked row
                        ' is cleared for every insurer KBN削 selects; a row listing three tables
                        ' with two SEL insurers issues six deletes.
                        KBN削(削除対象, gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gSEL, StHcd全, EdHcd全)
                    Next
                End If
            Next

            ' The 基盤有無表 and 調状況Ｆ updates below run after this commit, outside the transaction. An
            ' exception from them still reaches the Catch and its rollback call.
            db.CommitTransaction()

            errorMessage = String.Empty

            ' Order matters: UpdateKibanUmu recomputes the TOTAL column that UpdateCyouJyoukyou
            ' then compares against 基様式選択表. ElseIf means the second update runs only when the
            ' first returns True.
            If Not UpdateKibanUmu(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, gSEL) Then
                errorMessage = "基盤有無表テーブルは更新されませんでした。"
            ElseIf Not UpdateCyouJyoukyou(gﾈﾝﾄﾞ, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, 0, gSEL, StHcd市, EdHcd市) Then
                errorMessage = "調状況Ｆテーブルは更新されませんでした。"
            End If

            If String.IsNullOrEmpty(errorMessage) Then
                ' The operation log is written only when both updates report success. A failure is
                ' logged through ClsCommon and the user sees a generic message instead.
                cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "削除処理（一括）", "")
                JMsgBox("調交 保険基盤", "削除しました。")
            Else
                cm.LogWrite(String.Format("{0} {1}", methodName, errorMessage))
                JMsgBox("調交 保険基盤", "削除は行えませんでした。")
            End If

        Catch ex As Exception
            db.RollbackTransaction()
            LogWrite("基盤削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            JMsgBox("調交 保険基盤", "保険基盤データの削除に失敗しました。")
        Finally
            ' Closes the connection only if DbOpen succeeded.
            If ConFlg = True Then DbClose()
        End Try

    End Sub

    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click
        ' Re-enables every row first, so the Enabled test below passes for all rows and every box
        ' gets ticked.
        Prs_ボタンCtrl()
        For Each 一覧行 In DeleteTableInfoTbl.Distinct
            Dim チェックボックス = CType(Page.FindControl(一覧行._Id), CheckBox)
            If チェックボックス.Enabled = True Then
                チェックボックス.Checked = True
            End If
        Next

        SetDelButtonStatus()
    End Sub

    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click
        ' Clears every row box regardless of its Enabled state, then disables the delete button
        ' through SetDelButtonStatus.
        For Each 一覧行 In DeleteTableInfoTbl.Distinct
            Dim チェックボックス = CType(Page.FindControl(一覧行._Id), CheckBox)
            チェックボックス.Checked = False
        Next

        SetDelButtonStatus()
    End Sub

    Protected Sub 複数保険者_Click(sender As Object, e As EventArgs) Handles 複数保険者.Click

        ' Saves the ticks first, because the redirect abandons this page and Page_Load restores
        ' them from the session on return.
        SaveCheckBoxStatus()

        ' Records this page in gmenu and blanks the sub-menu entries before the updated parameter
        ' block is written back to the session.
        pm.gmenu = "基盤削除2.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""

        Session("Param") = pm
        Response.Redirect("複数選択.aspx")

    End Sub

    Protected Sub 状況有無_Click(sender As Object, e As EventArgs) Handles 状況有無.Click

        ' Uses its own connection and ClsCommon, shadowing the page fields, and runs without a
        ' transaction. The two deletes below are therefore independent.
        Dim cm As New ClsCommon
        Dim db As OdbcDbIf = New OdbcDbIf

        Dim strsql As String = ""

        ' Guards against an empty insurer name. In multi-insurer mode HNM holds the placeholder
        ' label, so the check passes.
        If HNM.Text = "" Then
            JMsgBox("調交 保険基盤", "削除を行う保険者を選択して下さい。")
            Exit Sub
        End If

        Dim gSEL As Integer = IIf(複保.Checked = True, 1, 0)

        Try
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)

            '調状況
            strsql = ""
            ' Removes the year's 'K' progress rows for one insurer, or for every insurer whose SEL
            ' is 1 via the correlated subquery. BETWEEN with the same value at both ends matches
            ' that single year string only. The Date is turned into text by string concatenation,
            ' so it follows the current culture's format.
            strsql = strsql & " DELETE FROM 調状況Ｆ as tb1"
            strsql = strsql & "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            If gSEL = 0 Then
                strsql = strsql & "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                strsql = strsql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            strsql = strsql & "    AND tb1.div = '" & "K" & "'"
            strsql = strsql & "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            strsql = strsql & "                      AND '" & gﾈﾝﾄﾞ & "'"
            db.ExecuteSql5(strsql, -1)

            '基盤有無表
            strsql = ""
            ' Same insurer filter as above but without the DIV condition, so every 基盤有無表 row for
            ' that year and insurer goes.
            strsql = strsql & " DELETE FROM 基盤有無表 as tb1"
            strsql = strsql & "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            If gSEL = 0 Then
                strsql = strsql & "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            Else
                strsql = strsql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            strsql = strsql & "    AND tb1.nendo BETWEEN '" & gﾈﾝﾄﾞ & "'"
            strsql = strsql & "                      AND '" & gﾈﾝﾄﾞ & "'"
            db.ExecuteSql5(strsql, -1)

            'ｺｰﾙ情報
            cm.CyouLog_Put(db, guserid, gﾈﾝﾄﾞ, gﾈﾝﾄﾞ, HNM.Text, "保険基盤", "削除処理（一括）" & "進行状況", "")

            JMsgBox("調交 保険基盤", "進行状況をクリアしました。")

        Catch ex As Exception
            ' Shows the raw exception message; JMsgBox strips quotes and line breaks so the text
            ' fits in the alert script.
            JMsgBox("調交 保険基盤 エラー", ex.Message)
        Finally
            ' Runs on success and failure alike, so the connection opened above never outlives the
            ' click.
            db.Dispose()
            db.Disconnect()
        End Try
    End Sub
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        ' Dropping both keys makes the next visit rebuild the row list and start with no restored
        ' ticks.
        Session.Remove("CheckBoxStatus")
        Session.Remove("UpdateTableInfoTbl")
        Response.Redirect("補助MENU.aspx")
    End Sub

    ''' <summary>
    ''' One handler serves every row checkbox. Each tick posts back through AutoPostBack, and the
    ''' handler only recomputes the delete button state.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles Y0211F.CheckedChanged, Y0211FN.CheckedChanged, Y0212F.CheckedChanged, Y0212FN.CheckedChanged, Y0213F.CheckedChanged, Y0213FN.CheckedChanged, Y0214F.CheckedChanged, Y0214FN.CheckedChanged, Y0221F.CheckedChanged, Y0221FN.CheckedChanged, Y0222F.CheckedChanged, Y0222FN.CheckedChanged, Y0223F.CheckedChanged, Y0223FN.CheckedChanged, Y0224F.CheckedChanged, Y0224FN.CheckedChanged, Y0231F.CheckedChanged, Y0231FN.CheckedChanged, Y0232F.CheckedChanged, Y0232FN.CheckedChanged, Y0233F.CheckedChanged, Y0233FN.CheckedChanged, Y0234F.CheckedChanged, Y0234FN.CheckedChanged, Y0241F.CheckedChanged, Y0241FN.CheckedChanged, Y0242F.CheckedChanged, Y0242FN.CheckedChanged, Y0243F.CheckedChanged, Y0243FN.CheckedChanged, Y0244F.CheckedChanged, Y0244FN.CheckedChanged, Y0251F.CheckedChanged, Y0251FN.CheckedChanged, Y0252F.CheckedChanged, Y02.CheckedChanged, Y022.CheckedChanged, Y023.CheckedChanged, Y024.CheckedChanged, Y025.CheckedChanged, Y01.CheckedChanged, Y03.CheckedChanged
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Switching modes swaps the insurer display. Checked shows a blank code with the placeholder
    ''' name; unchecked restores the padded session insurer code and its name looked up from 保険者マスタ.
    ''' </summary>
    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged
        複数保険者.Enabled = IIf(複保.Checked = True, True, False)
        複数保険者.ForeColor = IIf(複保.Checked = True, Color.Green, Color.Gray)

        If 複保.Checked Then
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

    ''' <summary>
    ''' Opens pName in a new 900×750 window through a startup script; pTitle serves as the window
    ''' name.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional ByVal pTitle As String = "印刷画面")

        Dim strprog As String = ""

        strprog = "window.open('" + pName + "','" + pTitle + "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');"
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "", strprog, True)

    End Sub

    ''' <summary>
    ''' Records every row checkbox, plus 複保 when gken is "1", in Session("CheckBoxStatus").
    ''' LoadCheckBoxStatus restores them by control id.
    ''' </summary>
    Private Sub SaveCheckBoxStatus()
        CheckBoxStatusTbl.Clear()

        For Each 一覧行 In DeleteTableInfoTbl
            Dim チェックボックス = CType(Page.FindControl(一覧行._Id), CheckBox)
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(チェックボックス.ID, チェックボックス.Text, チェックボックス.Checked))
        Next

        If gken.Equals("1") Then
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(複保.ID, 複保.Text, 複保.Checked))
        End If

        Session("CheckBoxStatus") = CheckBoxStatusTbl

    End Sub

    ''' <summary>
    ''' Does nothing when no snapshot exists. Otherwise it takes the session list and re-ticks each
    ''' saved control, 複保 included; every saved id must still resolve to a CheckBox on the page.
    ''' </summary>
    Private Sub LoadCheckBoxStatus()
        If Session("CheckBoxStatus") IsNot Nothing Then
            CheckBoxStatusTbl.Clear()
            CheckBoxStatusTbl = CType(Session("CheckBoxStatus"), List(Of CheckBoxStatusInfo))
            For Each 状態 In CheckBoxStatusTbl
                Dim チェックボックス = CType(Page.FindControl(状態._Id), CheckBox)
                チェックボックス.Checked = 状態._Checked
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds a JavaScript alert. Removing CR, LF and both quote marks from the message keeps it
    ''' inside the single-quoted script literal. pMsg1 is used as given and also serves as the
    ''' script key, so a second call with the same title in one request is not registered again.
    ''' </summary>
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)

        Dim strprog As String = ""

        pMsg2 = pMsg2.Replace(vbCr, "")
        pMsg2 = pMsg2.Replace(vbLf, "")
        pMsg2 = pMsg2.Replace("'", "")
        pMsg2 = pMsg2.Replace("""", "")

        strprog = "alert('" + pMsg1 + "\n" + pMsg2 + "');"
        ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, strprog, True)

    End Sub

    ''' <summary>
    ''' Connects the page-wide db and sets ConFlg. A connection error is rethrown with the method
    ''' name prefixed, and callers' Catch blocks handle it.
    ''' </summary>
    Private Function DbOpen() As Boolean
        DbOpen = False
        Try
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            Me.ConFlg = True
            DbOpen = True
        Catch ex As Exception
            Throw New Exception(String.Format("{0} {1}", MethodBase.GetCurrentMethod().Name, ex.Message), ex)
        End Try
        Return DbOpen
    End Function

    ''' <summary>
    ''' Disconnects, disposes and clears ConFlg, so the Finally in 削除実行_Click will not try to close
    ''' twice.
    ''' </summary>
    Private Function DbClose() As Boolean

        DbClose = False
        Try

            db.Disconnect()
            db.Dispose()
            Me.ConFlg = False
            DbClose = True

        Catch ex As Exception
            Throw New Exception(String.Format("{0} {1}", MethodBase.GetCurrentMethod().Name, ex.Message), ex)
        End Try

        Return DbClose
    End Function

    '2020/01/06
    Private Function KBN削(ByVal gTBL As String,
                            ByVal gNENDO As DateTime,
                            ByVal gTCD As Integer,
                            ByVal gHCD As Integer,
                            ByVal gSEL As Integer,
                            ByVal gSHCD As Integer,
                            ByVal gEHCD As Integer) As Boolean

        ' Deletes one table's rows for the year, for each insurer selected from 保険者マスタ. Example:
        ' gSEL 0, gTCD 13, gHCD 5, range 1–887 gives "Select TCD, HCD From 保険者マスタ Where TCD = 13
        ' And HCD = 5 And HCD Between 1 And 887 Order By HCD;".
        Dim dr As OdbcDataReader = Nothing
        Dim blnRet As Boolean = False
        Dim sb As New StringBuilder
        Dim psb As New StringBuilder

        sb.Append("Select TCD, HCD From 保険者マスタ")
        sb.Append(String.Format(" Where TCD = {0}", gTCD))
        If gSEL = 0 Then
            sb.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            sb.Append(" And SEL = 1")
        End If
        '健保連は除く
        If Not (gHCD >= 900 And gHCD <= 998) Then
            '対象
            sb.Append(String.Format(" And HCD Between {0} And {1}", gSHCD, gEHCD))
        End If
        sb.Append(" Order By HCD")
        sb.Append(";")
        Try
            '1)保険者info
            dr = db.ExecuteSql2(sb.ToString, -1)
            Do Until dr.Read = False
                '削除処理
                '[基盤突合DB]
                psb.Clear()
                psb.Append(String.Format("Delete From {0}", gTBL))
                ' Each delete matches year, prefecture and insurer. The year is the DateTime
                ' formatted by String.Format with the current culture, so it must match how the
                ' rows were stored.
                psb.Append(String.Format(" Where 年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gNENDO, dr("TCD"), dr("HCD")))
                psb.Append(";")
                db.ExecuteSql2(psb.ToString, -1).Dispose()
            Loop
            ' Returns True once every selected insurer has been processed. Failures are logged and
            ' rethrown so the caller's transaction can roll back.
            Return True

        Catch ex As Exception
            LogWrite("基盤削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Runs SELECT pData FROM pTable with an optional WHERE pCond and reports whether rows came
    ''' back. pKbn 1 returns True when rows exist; any other pKbn inverts the answer and returns
    ''' True when none exist.
    ''' </summary>
    Public Function Exist(ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, _
                          Optional ByVal pCond As String = "") As Boolean

        Exist = False

        Dim methodName As String = MethodBase.GetCurrentMethod().Name

        Dim sql As String = ""
        Dim dr As OdbcDataReader

        sql = "SELECT " & pData & " FROM " & pTable
        If Not pCond = "" Then
            sql = sql & " WHERE " & pCond
        End If
        sql = sql & ";"

        Try
            'sqlの実行
            dr = db.ExecuteSql2(sql, -1)
            If dr.HasRows Then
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
            LogWrite("基盤削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw New Exception(String.Format("{0} {1}", methodName, ex.Message), ex)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Shifts a date by KAZU years ("Y"), months ("M") or days ("D"). Any other pYM returns the
    ''' parsed date unchanged. An 8-character string such as yyyyMMdd gets slashes first. Adding one
    ''' month to the 31st of January yields the last day of February. An empty pDate reaches
    ''' CDate(""), which throws, so the method logs and rethrows the error. The result passes
    ''' through ToString and CDate, both culture-dependent.
    ''' </summary>
    Public Function HidukeWA(ByVal pDate As String, ByVal KAZU As String, ByVal pYM As String) As Date

        Dim sTmpDate As String = pDate
        Dim methodName As String = MethodBase.GetCurrentMethod().Name

        Try

            If pDate = "" Then
                HidukeWA = CDate(sTmpDate)
                Exit Function
            End If

            If Len(pDate) = 8 Then
                pDate = Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)
            End If

            Dim WHiduke As Date
            WHiduke = Date.Parse(pDate)

            If pYM = "Y" Then
                WHiduke = WHiduke.AddYears(KAZU)
            End If

            If pYM = "M" Then
                WHiduke = WHiduke.AddMonths(KAZU)
            End If

            If pYM = "D" Then
                WHiduke = WHiduke.AddDays(CInt(KAZU))
            End If

            sTmpDate = WHiduke.ToString

            HidukeWA = CDate(sTmpDate)

        Catch ex As Exception
            LogWrite("基盤削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw New Exception(String.Format("{0} {1}", methodName, ex.Message), ex)
        Finally
        End Try

    End Function

    Private Function UpdateCyouJyoukyou(ByVal gNENDO As DateTime, _
                                        ByVal gTCD As Integer, _
                                        ByVal gHCD As Integer, _
                                        ByVal gFLG As Integer, _
                                        ByVal gSEL As Integer, _
                                        ByVal gSHCD As Integer, _
                                        ByVal gEHCD As Integer) As Boolean

        Dim dr1 As OdbcDataReader = Nothing
        Dim dr2 As OdbcDataReader = Nothing
        Dim blnSuccessResult As Boolean = False
        Dim sb As New StringBuilder
        Dim sbSelectSql As New StringBuilder
        Dim sbUpdateSql As New StringBuilder
        Dim allErrorMessage As String = String.Empty
        Dim recCount As Integer = 0
        Dim validCount As Integer = 0
        Dim methodName As String = MethodBase.GetCurrentMethod().Name

        ' Re-reads the parameter block from the session rather than using the page field; only its
        ' gken value is used.
        Dim pm As Param_Struct = CType(Session("Param"), Param_Struct)

        If pm.gken = "1" Then
            ' When gken is "1", the prefecture-level 調状県Ｆ row is reset first. KBKCL returns True
            ' or throws, so the early return only guards its contract.
            If Not KBKCL(gTCD, gNENDO) Then
                Return False
            End If
        End If

        sb.Append("Select TCD, HCD From 保険者マスタ")
        sb.Append(String.Format(" Where TCD = {0}", gTCD))
        If gSEL = 0 Then
            sb.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            sb.Append(" And SEL = 1")
        End If
        If Not (gHCD >= 900 And gHCD <= 998) Then
            sb.Append(String.Format(" And HCD Between {0} And {1}", gSHCD, gEHCD))
        End If
        sb.Append(" Order By HCD")
        sb.Append(";")
        Try
            dr1 = db.ExecuteSql2(sb.ToString, -1)
            ' For each selected insurer with a 調状況Ｆ row (DIV 'K') for the year, the existing flags
            ' are written back unchanged. The check, print, report dates and times are always set
            ' to Null.
            Do While dr1.Read
                recCount += 1
                sbSelectSql.Clear()
                sbSelectSql.Append("Select * From 調状況Ｆ")
                sbSelectSql.Append(String.Format(" Where NENDO = '{0}' And TCD = {1}", gNENDO, dr1("TCD")))
                sbSelectSql.Append(String.Format(" And HCD = '{0}'", dr1("HCD")))
                sbSelectSql.Append(" And DIV ='K'")
                sbSelectSql.Append(";")
                dr2 = db.ExecuteSql2(sbSelectSql.ToString, -1)
                If dr2.HasRows Then
                    dr2.Read()
                    validCount += 1
                    ' Compares the TOTAL that UpdateKibanUmu has just recomputed with 様式合計.
                    ' Example: TOTAL 3 against 様式合計 3 keeps the report flags; 2 against 3 sets
                    ' ﾁｪｯｸＦ, 印刷Ｆ, ﾌﾛｯﾋﾟｨＦ and 完了Ｆ to 0.
                    Dim validateTotalResult As Boolean = ValidateTotalCount(dr2("NENDO"), dr2("TCD"), dr2("HCD"))
                    sbUpdateSql.Clear()
                    sbUpdateSql.Append("Update 調状況Ｆ SET")
                    sbUpdateSql.Append(String.Format(" 選択Ｆ = {0}, 前処理Ｆ = {1}, 画面Ｆ={2}, 更新Ｆ = {3}", dr2("選択Ｆ"), dr2("前処理Ｆ"), dr2("画面Ｆ"), dr2("更新Ｆ")))
                    If validateTotalResult Then
                        '基盤有無表の合計が様式選択表と一致している場合のみ県への報告を行う
                        sbUpdateSql.Append(String.Format(", ﾁｪｯｸＦ = {0}, 印刷Ｆ = {1}, ﾌﾛｯﾋﾟｨＦ = {2}, 完了Ｆ = {3}", dr2("ﾁｪｯｸＦ"), dr2("印刷Ｆ"), dr2("ﾌﾛｯﾋﾟｨＦ"), dr2("完了Ｆ")))
                    Else
                        '基盤有無表の合計が様式選択表と一致していない場合は県報告が完了していない状態に遷移
                        sbUpdateSql.Append(", ﾁｪｯｸＦ = 0, 印刷Ｆ = 0, ﾌﾛｯﾋﾟｨＦ = 0, 完了Ｆ = 0")
                    End If
                    sbUpdateSql.Append(String.Format(", ﾁｪｯｸ未Ｆ = {0}, 集計Ｆ = {1}", dr2("ﾁｪｯｸ未Ｆ"), dr2("集計Ｆ")))
                    sbUpdateSql.Append(", ﾁｪｯｸ日付 = Null, ﾁｪｯｸ時間 = Null, 印刷日付 = Null, 印刷時間 = Null")
                    sbUpdateSql.Append(", 報告日付 = Null, 報告時間 = Null")
                    sbUpdateSql.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And DIV = '{3}'", dr2("NENDO"), dr2("TCD"), dr2("HCD"), dr2("DIV")))
                    sbUpdateSql.Append(";")
                    If Not validateTotalResult Then
                        'コール情報を削除
                        sbUpdateSql.Append("Delete From 調log情報 Where NENDO1 ='" & gNENDO & "' And 業務 = '保険基盤' And 動作内容 = '県への報告（成功）';")
                    End If
                    ' The UPDATE and the optional DELETE go to the database as one multi-statement
                    ' string.
                    db.ExecuteSql(sbUpdateSql.ToString, -1)
                End If
                dr2.Dispose()
            Loop
            dr1.Dispose()
            If String.IsNullOrEmpty(allErrorMessage) Then
                blnSuccessResult = True
            Else
                cm.LogWrite(String.Format("{0} {1}", methodName, allErrorMessage))
            End If
            ' Returns True unless allErrorMessage holds text. Exceptions are logged and rethrown.
            Return blnSuccessResult

        Catch ex As Exception
            LogWrite("基盤削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        Finally
        End Try
        Return blnSuccessResult
    End Function

    ''' <summary>
    ''' Pairs a table with the 基盤有無表 flag column it drives: _FlgNo 1 means FLG01, 42 means FLG42.
    ''' </summary>
    Private Structure DefSettingFlag

        Public _TargetTable As String
        Public _FlgNo As Integer

        Public Sub New(TargetTable As String, FlagNo As Integer)

            _TargetTable = TargetTable
            _FlgNo = FlagNo

        End Sub

    End Structure

    ''' <summary>
    ''' Resets the prefecture-level 調状県Ｆ row of the given year for each 保険者マスタ entry with HCD 0. It
    ''' zeroes every flag and nulls the check and print dates and times. When the UPDATE touches no
    ''' row, the same values are INSERTed instead, so the row exists afterwards either way.
    ''' </summary>
    Private Function KBKCL(ByVal gTCD As Integer, ByVal gNENDO As Date) As Boolean
        Dim strsql As String = ""
        Dim dr As OdbcDataReader = Nothing

        Dim cm As New ClsCommon
        Dim methodName As String = MethodBase.GetCurrentMethod().Name

        Try
            strsql = ""
            strsql = strsql & " SELECT * FROM 保険者マスタ"
            strsql = strsql & "  WHERE TCD=" & gTCD & " AND HCD=0"
            dr = db.ExecuteSql2(strsql, -1)

            'レコードがある場合
            If dr.HasRows Then
                Do Until dr.Read = False

                    'update処理
                    strsql = ""
                    strsql = strsql & "UPDATE 調状県Ｆ"
                    strsql = strsql & "   SET 保険者Ｆ = 0"
                    strsql = strsql & "      ,ﾁｪｯｸＦ   = 0"
                    strsql = strsql & "      ,集計Ｆ   = 0"
                    strsql = strsql & "      ,印刷Ｆ   = 0"
                    strsql = strsql & "      ,ﾌﾛｯﾋﾟｨＦ = 0"
                    strsql = strsql & "      ,完了Ｆ   = 0"
                    strsql = strsql & "      ,ﾁｪｯｸ日付 = Null"
                    strsql = strsql & "      ,ﾁｪｯｸ時間 = Null"
                    strsql = strsql & "      ,印刷日付 = Null"
                    strsql = strsql & "      ,印刷時間 = Null"
                    strsql = strsql & " WHERE NENDO = '" & gNENDO & "'"
                    strsql = strsql & "   AND TCD  = " & dr("TCD")
                    strsql = strsql & "   AND HCD  = " & dr("HCD")
                    strsql = strsql & "   AND DIV  = '" & "K" & "'"
                    If db.ExecuteSql5(strsql, -1) = 0 Then
                        'insert処理
                        strsql = ""
                        strsql = strsql & "INSERT INTO 調状県Ｆ"
                        strsql = strsql & "  ("
                        strsql = strsql & "   NENDO"
                        strsql = strsql & "  ,TCD"
                        strsql = strsql & "  ,HCD"
                        strsql = strsql & "  ,DIV"
                        strsql = strsql & "  ,保険者Ｆ"
                        strsql = strsql & "  ,ﾁｪｯｸＦ"
                        strsql = strsql & "  ,集計Ｆ"
                        strsql = strsql & "  ,印刷Ｆ"
                        strsql = strsql & "  ,ﾌﾛｯﾋﾟｨＦ"
                        strsql = strsql & "  ,完了Ｆ"
                        strsql = strsql & "  ,ﾁｪｯｸ日付"
                        strsql = strsql & "  ,ﾁｪｯｸ時間"
                        strsql = strsql & "  ,印刷日付"
                        strsql = strsql & "  ,印刷時間"
                        strsql = strsql & ") Values  ("
                        strsql = strsql & "'" & gNENDO & "'"
                        strsql = strsql & "," & dr("TCD")
                        strsql = strsql & "," & dr("HCD")
                        strsql = strsql & ",'" & "K" & "'"
                        strsql = strsql & ",0"
                        strsql = strsql & ",0"
                        strsql = strsql & ",0"
                        strsql = strsql & ",0"
                        strsql = strsql & ",0"
                        strsql = strsql & ",0"
                        strsql = strsql & ",Null"
                        strsql = strsql & ",Null"
                        strsql = strsql & ",Null"
                        strsql = strsql & ",Null"
                        strsql = strsql & ")"
                        db.ExecuteSql5(strsql, -1)
                    End If
                Loop
            End If

            dr.Dispose()
        Catch ex As Exception
            LogWrite("基盤削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        Finally
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Recomputes 基盤有無表 for the selected insurers. Each FLGnn becomes 1 when its table still holds
    ''' rows for the year, prefecture and insurer, FLG43–FLG50 are forced to 0, and TOTAL counts the
    ''' ones. Only existing rows are updated; an insurer without a row is skipped.
    ''' </summary>
    Public Function UpdateKibanUmu(ByVal gNENDO As DateTime, ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal g選択 As Integer) As Boolean

        Dim sb As New StringBuilder
        Dim dr1 As OdbcDataReader = Nothing
        Dim dr2 As OdbcDataReader = Nothing

        Dim cm As New ClsCommon
        Dim errorMessage As String = String.Empty
        Dim settingFlaginfo As List(Of DefSettingFlag) = New List(Of DefSettingFlag)

        ' Flag numbers follow this list, not list position. "様式24HF02" sets FLG36 while
        ' "様式24HF01N" sets FLG35. Each table in this list is checked once for every 基盤有無表 row.
        With settingFlaginfo
            .Add(New DefSettingFlag("様式21HF1", 1))
            .Add(New DefSettingFlag("様式21HF2", 2))
            .Add(New DefSettingFlag("様式21HF3", 3))
            .Add(New DefSettingFlag("様式21HF4", 4))
            .Add(New DefSettingFlag("様式22HF1", 5))
            .Add(New DefSettingFlag("様式22HF2", 6))
            .Add(New DefSettingFlag("様式22HF3", 7))
            .Add(New DefSettingFlag("様式22HF4", 8))
            .Add(New DefSettingFlag("様式23HF01", 9))
            .Add(New DefSettingFlag("様式23HF02", 10))
            .Add(New DefSettingFlag("様式23HF03", 11))
            .Add(New DefSettingFlag("様式23HF04", 12))
            .Add(New DefSettingFlag("様式24HF1", 13))
            .Add(New DefSettingFlag("様式24HF2", 14))
            .Add(New DefSettingFlag("様式2H", 15))
            .Add(New DefSettingFlag("様式22H", 16))
            .Add(New DefSettingFlag("様式23H0", 17))
            .Add(New DefSettingFlag("様式24H", 18))
            .Add(New DefSettingFlag("様式1H", 19))
            .Add(New DefSettingFlag("様式3H", 20))
            .Add(New DefSettingFlag("様式21HF1N", 21))
            .Add(New DefSettingFlag("様式21HF2N", 22))
            .Add(New DefSettingFlag("様式21HF3N", 23))
            .Add(New DefSettingFlag("様式21HF4N", 24))
            .Add(New DefSettingFlag("様式22HF1N", 25))
            .Add(New DefSettingFlag("様式22HF2N", 26))
            .Add(New DefSettingFlag("様式22HF3N", 27))
            .Add(New DefSettingFlag("様式22HF4N", 28))
            .Add(New DefSettingFlag("様式23HF01N", 29))
            .Add(New DefSettingFlag("様式23HF02N", 30))
            .Add(New DefSettingFlag("様式23HF03N", 31))
            .Add(New DefSettingFlag("様式23HF04N", 32))
            .Add(New DefSettingFlag("様式24HF1N", 33))
            .Add(New DefSettingFlag("様式24HF01", 34))
            .Add(New DefSettingFlag("様式24HF02", 36))
            .Add(New DefSettingFlag("様式24HF03", 38))
            .Add(New DefSettingFlag("様式24HF04", 40))
            .Add(New DefSettingFlag("様式24HF01N", 35))
            .Add(New DefSettingFlag("様式24HF02N", 37))
            .Add(New DefSettingFlag("様式24HF03N", 39))
            .Add(New DefSettingFlag("様式24HF04N", 41))
            '高齢受給者証の項目を追加
            .Add(New DefSettingFlag("様式24H0", 42))
        End With

        Dim blnSuccessResult As Boolean = False

        Try

            sb.Append("Select TCD, HCD From 保険者マスタ")
            sb.Append(String.Format(" Where TCD = {0}", gTCD))
            If g選択 = 0 Then
                sb.Append(String.Format(" And HCD = {0}", gHCD))
            Else
                ' In multi-insurer mode the range is always 1–887, with no 900–998 exception as in
                ' the other helpers.
                sb.Append(String.Format(" And SEL = 1 And HCD Between {0} And {1}", StHcd全, EdHcd全))
            End If
            sb.Append(" Order By HCD")
            sb.Append(";")
            dr1 = db.ExecuteSql2(sb.ToString, -1)
            If dr1.HasRows Then
                Do While dr1.Read
                    sb.Clear()
                    sb.Append("SELECT * FROM 基盤有無表 as t1")
                    sb.Append(String.Format(" WHERE t1.NENDO = '{0}' AND t1.TCD = {1} AND t1.HCD = {2}", gNENDO, gTCD, dr1("HCD")))
                    sb.Append(";")
                    dr2 = db.ExecuteSql2(sb.ToString, -1)
                    If dr2.HasRows Then
                        Do While dr2.Read
                            Dim totalCount As Integer = 0
                            sb.Clear()
                            sb.Append("UPDATE 基盤有無表 SET")
                            sb.Append(String.Format(" NENDO='{0}', TCD={1}, HCD={2}", gNENDO, dr2("TCD"), dr2("HCD")))
                            For Each targetFlagInfo In settingFlaginfo
                                ' PadLeft turns 1 into "01", giving column names FLG01 to FLG42.
                                ' Example: if only 様式21HF1 and 様式2H still hold rows, FLG01 and
                                ' FLG15 become 1 and TOTAL becomes 2.
                                sb.Append(String.Format(", FLG{0} = ", targetFlagInfo._FlgNo.ToString.PadLeft(2, "0")))
                                ' Exist with pKbn 1 returns True when the table has any row for
                                ' this year, prefecture and insurer.
                                If Exist(1, targetFlagInfo._TargetTable, "保険者番号",
                                    String.Format("年度 = '{0}' And 都道府県番号 = {1} And 保険者番号 = {2}", gNENDO, dr2("TCD"), dr2("HCD"))) Then
                                    sb.Append("1")
                                    totalCount = totalCount + 1
                                Else
                                    sb.Append("0")
                                End If
                            Next
                            '2015/02/04 インデックス項目追加
                            For index As Integer = 43 To 50
                                sb.Append(String.Format(", FLG{0} = 0", index.ToString.PadLeft(2, "0")))
                            Next
                            sb.Append(String.Format(", TOTAL = {0}", totalCount.ToString))
                            sb.Append(String.Format(" WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2}", gNENDO, dr2("TCD"), dr2("HCD")))
                            sb.Append(";")
                            db.ExecuteSql5(sb.ToString, -1)
                        Loop
                    End If
                    dr2.Dispose()
                Loop
            End If

            ' Returns True when no exception occurs. An exception is logged and swallowed, and the
            ' function returns False, which 削除実行_Click turns into a failure message.
            If String.IsNullOrEmpty(errorMessage) Then
                blnSuccessResult = True
            End If
            Return blnSuccessResult

        Catch ex As Exception
            LogWrite("基盤削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        Finally
            If dr2 IsNot Nothing Then dr2.Dispose()
            If dr1 IsNot Nothing Then dr1.Dispose()
        End Try

        Return blnSuccessResult

    End Function

    ''' <summary>
    ''' Returns True only when both 基盤有無表 and 基様式選択表 have a row for the year and insurer and
    ''' 基盤有無表.TOTAL equals 様式合計. A missing row is logged with the year, prefecture and insurer
    ''' codes. An exception is logged and also gives False.
    ''' </summary>
    Private Function ValidateTotalCount(ByVal gNENDO As DateTime, ByVal gTCD As Integer, ByVal gHCD As Integer) As Boolean

        Dim sqlBaseKibanUmu As String = String.Empty
        Dim sqlBaseYosikiSentaku As String = String.Empty
        Dim drBaseKibanUmu As OdbcDataReader = Nothing
        Dim drBaseYosikiSentaku As OdbcDataReader = Nothing
        Dim methodName As String = MethodBase.GetCurrentMethod().Name
        Dim errorMessage As String = String.Empty

        Dim blnSuccessResult As Boolean = False

        Try
            sqlBaseKibanUmu = String.Format("SELECT * FROM 基盤有無表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
            sqlBaseYosikiSentaku = String.Format("SELECT * FROM 基様式選択表 WHERE NENDO = '{0}' AND TCD = {1} AND HCD = {2};", gNENDO, gTCD, gHCD)
            drBaseKibanUmu = db.ExecuteSql2(sqlBaseKibanUmu, -1)
            If drBaseKibanUmu.HasRows Then
                drBaseKibanUmu.Read()
                drBaseYosikiSentaku = db.ExecuteSql2(sqlBaseYosikiSentaku, -1)
                If drBaseYosikiSentaku.HasRows Then
                    drBaseYosikiSentaku.Read()
                    ' Compares the first row of each reader. Both values come back as Object, so
                    ' the test is a late-bound comparison of the two column values.
                    If drBaseKibanUmu("TOTAL") = drBaseYosikiSentaku("様式合計") Then
                        blnSuccessResult = True
                    End If
                Else
                    errorMessage = String.Format("基様式選択表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
                End If
            Else
                errorMessage = String.Format("基盤有無表テーブルに該当レコードがありませんでした。 (年度:{0} 都道府県コード:{1} 保険者コード:{2})", gNENDO.ToString("yyyy"), gTCD, gHCD)
            End If
        Catch ex As Exception
            LogWrite("基盤削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        Finally
            If drBaseYosikiSentaku IsNot Nothing Then drBaseYosikiSentaku.Dispose()
            If drBaseKibanUmu IsNot Nothing Then drBaseKibanUmu.Dispose()
        End Try

        If Not String.IsNullOrEmpty(errorMessage) Then
            cm.LogWrite(String.Format("{0} {1}", MethodBase.GetCurrentMethod().Name, errorMessage))
            blnSuccessResult = False
        End If

        Return blnSuccessResult

    End Function

    ''' <summary>
    ''' Writes one log line with client IP, browser and version, session id and user. guserid is
    ''' used, or Session("USERID") when guserid is the empty string; a Nothing guserid does not
    ''' trigger the fallback.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim userHostAddress As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim browser As String = Request.Browser.Browser + Request.Browser.Version
        Dim sessionId As String = String.Empty
        Dim userId As String = guserid

        If (String.Empty.Equals(userId) AndAlso Session("USERID") IsNot Nothing) Then
            userId = CType(Session("USERID"), String)
        End If

        If (Session IsNot Nothing) Then
            sessionId = Session.SessionID
        End If

        Dim addFormat As String = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"
        cm.LogWrite(String.Format(addFormat, userHostAddress, browser, sessionId, userId, ClassName, FunctionName, ex.Source, ex.Message))

    End Sub


    ''' <summary>
    ''' Reads this prefecture's lock row in KLSYSLOCK (CHKIB = 1) for the HCD that KLUSER records
    ''' for the logged-in user; the user id has its quotes doubled for the SQL literal. The page
    ''' counts as locked (1) when that year's January 1st is on or after gﾈﾝﾄﾞ.
    ''' </summary>
    Protected Function SysLock_Get() As Integer

        Dim db As OdbcDbIf = New OdbcDbIf
        Dim dr As OdbcDataReader = Nothing

        Dim strsql As String = ""
        Dim pym As String = ""

        SysLock_Get = 0

        ' A failed lookup gives 1, as the lock cannot be shown to be off.
        Try
            db.ConnectKyo("klkyo", "kokuho", "YOUR_DB_PASSWORD", -1)

            strsql = ""
            strsql = strsql & " select"
            strsql = strsql & " CHKIB_YM"
            strsql = strsql & " from KLSYSLOCK"
            strsql = strsql & " where CHKIB = 1"
            strsql = strsql & "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            strsql = strsql & "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            strsql = strsql & ";"

            dr = db.ExecuteSql2(strsql, -1)

            If dr.HasRows Then
                dr.Read()

                If Not IsDBNull(dr("CHKIB_YM")) Then
                    ' CHKIB_YM gets "/01/01" appended and must then parse as a date. A year value
                    ' Y becomes the 1st of January of Y. A Null or unparsable value returns 0.
                    pym = dr("CHKIB_YM") & "/01/01"
                Else
                    pym = ""
                End If

                If Not IsDate(pym) Then
                    SysLock_Get = 0
                    ' Exit Function still passes through the Finally block below, so the reader
                    ' and connection are released.
                    Exit Function
                End If

                If Date.Parse(pym) < gﾈﾝﾄﾞ Then
                    SysLock_Get = 0
                Else
                    SysLock_Get = 1
                End If

            Else
                SysLock_Get = 0
            End If

        Catch ex As Exception
            SysLock_Get = 1
        Finally
            If dr IsNot Nothing Then dr.Dispose()
            ' This local connection is separate from the page's db field and is closed on every
            ' path.
            db.Dispose()
            db.Disconnect()
        End Try

    End Function

    ''' <summary>
    ''' One row of the deletion form: _Id names the CheckBox control, _YoshikiName is the form
    ''' title, and _TableNames lists every table KBN削 clears when the box is ticked.
    ''' </summary>
    Private Structure ControlTargetTableInfo

        Public _Id As String
        Public _YoshikiName As String
        Public _TableNames As List(Of String)

        Public Sub New(Id As String, YoshikiName As String, TableNames As List(Of String))
            _Id = Id
            _YoshikiName = YoshikiName
            _TableNames = TableNames
        End Sub
    End Structure

    ''' <summary>
    ''' Saved state of one checkbox, found again by control id on restore. Only _Checked is written
    ''' back to the control.
    ''' </summary>
    Private Structure CheckBoxStatusInfo
        Public _Id As String
        Public _Text As String
        Public _Checked As Boolean

        Public Sub New(Id As String, Text As String, Checked As Boolean)
            _Id = Id
            _Text = Text
            _Checked = Checked
        End Sub
    End Structure

End Class
