Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Reflection
Imports System.Text
Imports System.Web.UI.WebControls

''' <summary>
''' Screen that deletes survey-table rows for a range of years, for either the logged-in insurer or
''' every insurer in the prefecture marked SEL = 1, and then recomputes the 月年有無表 and 状況F flags from
''' what remains. State that must survive a round trip to 複数選択.aspx is kept in Session under
''' "Param", "UpdateTableInfoTbl", "ConditionValueList" and "CheckBoxStatus".
''' </summary>
Public Class 実態削除

    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Links one page CheckBox (_Id, resolved at run time with FindControl) to a label used in the
    ''' operation log and to the tables emptied when that box is checked.
    ''' </summary>
    Private Structure ControlTargetTableInfo
        Public _Id As String
        Public _YoshikiName As String
        Public _TableNames As List(Of String)

        Public Sub New(ByVal Id As String, ByVal YoshikiName As String, ByVal TableNames As List(Of String))
            _Id = Id
            _YoshikiName = YoshikiName
            _TableNames = TableNames
        End Sub

    End Structure

    Private guserid As String
#Region "メニュー選択画面の情報"
    ''' <summary>
    ''' These fields are refilled from Session("Param") in every Page_Load. A new page instance
    ''' serves each request, so they carry nothing between postbacks by themselves.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer        '登録者都道府県
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer          '登録者保険者
    Dim gﾈﾝｹﾞﾂ As Date             '処理年月
    Dim gﾈﾝﾄﾞ As Date                 '処理年度
    Dim gdiv As Integer               '押されたボタンの番号
    Dim gken As String = ""           '権限区分
    Dim gopt3 As String = ""          'オプションサービス区分3
    Dim gLock As Integer = 0          '誤操作対策フラグ
    Dim gmenu As String               '　 該当のメニューファイル名称
#End Region
#Region "市町選択の時のみ"
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
#End Region
#Region "削除処理関連"
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
#End Region

    Dim gchkkey As String                         'キーフィールド
    Dim gupdchk(8) As String                         'キーフィールド

    Dim cm As New ClsCommon
    Public pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct
    ''' <summary>
    ''' Keyed by control ID (SYY.ID, EYY.ID) and holding the typed year texts. 複数保険者_Click stores it
    ''' in Session before redirecting, and Page_Load reads it back on the next first load.
    ''' </summary>
    Private ConditionValueList As Hashtable = New Hashtable
    'チェックボックスと削除対象テーブル(複数可)の定義
    Private DeleteTableInfoTbl As New List(Of ControlTargetTableInfo)

    ''' <summary>
    ''' Snapshot of checkbox states that SaveCheckBoxStatus writes to Session("CheckBoxStatus") and
    ''' LoadCheckBoxStatus applies back to the controls by ID.
    ''' </summary>
    Dim CheckBoxStatusTbl As New List(Of CheckBoxStatusInfo)
    ''' <summary>
    ''' LoadCheckBoxStatus reads only _Id and _Checked; _Text is recorded but not applied back.
    ''' </summary>
    Private Structure CheckBoxStatusInfo
        Public _Id As String
        Public _Text As String
        Public _Checked As Boolean

        Public Sub New(ByVal Id As String, ByVal Text As String, ByVal Checked As Boolean)
            _Id = Id
            _Text = Text
            _Checked = Checked
        End Sub

    End Structure

    ''' <summary>
    ''' Maps a table to the FLGnn column number of 月年有無表 that UpdateGetsunenUmu sets from whether
    ''' that table has rows; _FlgNo 1 is written as FLG01.
    ''' </summary>
    Private Structure DefSettingFlag
        Public _TargetTable As String
        Public _FlgNo As Integer

        Public Sub New(ByVal TargetTable As String, ByVal FlagNo As Integer)
            _TargetTable = TargetTable
            _FlgNo = FlagNo
        End Sub

    End Structure
#Region "システム区分"
    Private Const cSystemTypeValue_todoufuken As String = "1"
#End Region

    ''' <summary>
    ''' Runs on every request, first load and postback alike. It reloads the session values and the
    ''' table definitions before any button or checkbox event handler runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'パラメータ情報をセッションより取得()
        If Session("Param") Is Nothing Then
            ' Response.Redirect with only a URL ends the response, so the lines below that read pm
            ' are not reached when the session has expired.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gken = pm.gken
        gopt3 = pm.gopt3
        gmenu = pm.gmenu

        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3

        ' The checkbox-to-table list is built once per session and reused afterwards, so a new
        ' entry added below only appears after 終了 has removed "UpdateTableInfoTbl".
        If Session("UpdateTableInfoTbl") Is Nothing Then
            DeleteTableInfoTbl.Clear()
            ' CHK_Y01 must be the ID of a CheckBox on this page, because every loop casts
            ' FindControl's result and uses it directly. Checking it deletes rows from both
            ' JCY0101 and JCY0102.
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_Y01", "様式１（保険者票）", New List(Of String) From {"JCY0101", "JCY0102"}))
            '以降項目追加の余地あり
            Session("UpdateTableInfoTbl") = DeleteTableInfoTbl

        Else
            '市町選択画面より当画面に戻ってきた場合、セッションに格納されている値を取得する
            DeleteTableInfoTbl = CType(Session("UpdateTableInfoTbl"), List(Of ControlTargetTableInfo))

        End If

        ' Set on every request because both delete handlers pass USERID.Value to Log_Put.
        USERID.Value = guserid

        ' First load only; on postbacks these controls keep their values through view state.
        If Not IsPostBack Then
            'Ajexの部分更新に対する背景色対応
            bodyid.Style.Item("background-color") = "#F0F8F1"

            SYSTEM1.Value = cm.Refer("運用環境", "SYSTEM", "", "")
            MENU.Value = gmenu
            TCD_INI.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Pads the prefecture number to two digits, e.g. 7 becomes "07".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            HCD_INI.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            HNM_INI.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            ' Pads the insurer number to three digits, e.g. 12 becomes "012".
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = HNM_INI.Value

            ' TUKIS/TUKIE carry the processing month only as the range written to the operation
            ' log by 削除実行_Click.
            TUKIS.Value = gﾈﾝｹﾞﾂ
            TUKIE.Value = gﾈﾝｹﾞﾂ
            NENDOS.Value = gﾈﾝﾄﾞ
            NENDOE.Value = gﾈﾝﾄﾞ

            ' Present when the user comes back from 複数選択.aspx, so the years typed before leaving
            ' are restored instead of the defaults.
            If Session("ConditionValueList") IsNot Nothing Then
                'セッションにて格納していた検索条件を取得
                ConditionValueList = CType(Session("ConditionValueList"), Hashtable)
                SYY.Text = ConditionValueList(SYY.ID).ToString
                EYY.Text = ConditionValueList(EYY.ID).ToString
            Else
                ' Defaults both years to the processing year, e.g. gﾈﾝﾄﾞ 2021/04/01 gives "2021".
                SYY.Text = gﾈﾝﾄﾞ.ToString("yyyy")
                EYY.Text = gﾈﾝﾄﾞ.ToString("yyyy")
            End If

            ' Only the exact date 2019/01/01 is moved forward 5 months (to 2019/06/01, passed as
            ' "20190601") before GetWareki; any other year date is passed unchanged.
            If (gﾈﾝﾄﾞ = CDate("2019/01/01")) Then
                年度.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
            Else
                年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            End If

            ' Selects the whole year text on focus, so typing replaces it.
            SYY.Attributes.Add("onfocus", "this.select();")
            EYY.Attributes.Add("onfocus", "this.select();")
            SYY.Focus()
            複保.Visible = False
            複数保険者.Visible = False

            ' Only when gken is "1" are the multi-insurer checkbox and button shown. Restoring the
            ' saved checkbox states here also restores 複保 from before the redirect.
            If (gken.Equals("1")) Then
                複保.Visible = True
                複保.AutoPostBack = True
                複数保険者.Visible = True
                '複数保険者ボタン押下時、設定していたチェックボックスの状態をロードする
                LoadCheckBoxStatus()
            End If

            削除実行.OnClientClick = "return confirm('実態調査データの削除を行います。よろしいですか？')"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"

            状況有無.Visible = False

            ' A restored 複保 switches the header from the user's own insurer to the multi-insurer
            ' label.
            If 複保.Checked Then
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If
        End If
        ' Called on postbacks too, so checkbox styling, lock-based visibility of 削除実行 and its
        ' enabled state are recomputed on every request.
        Prs_ボタンCtrl()
    End Sub
    ''' <summary>
    ''' Validates the year range and insurer, then, in one transaction, deletes each checked entry's
    ''' tables and commits. After the commit it recalculates 月年有無表 (RunTiming 1), 状況F, and 月年有無表
    ''' again (RunTiming 2).
    ''' </summary>
    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click
        If SYY.Text = "" Then
            MSG_STR.Value = "開始年度が未入力です。" : MSG_KBN.Value = "1" : SYY.Focus()
            Exit Sub
        End If
        If EYY.Text = "" Then
            MSG_STR.Value = "終了年度が未入力です。" : MSG_KBN.Value = "1" : EYY.Focus()
            Exit Sub
        End If

        ' Year text is accepted when "yyyy/01/01" parses as a date, e.g. "2020" passes and "20a0"
        ' is rejected.
        If Not IsDate(SYY.Text & "/01/01") Then
            MSG_STR.Value = "開始年度に誤りがあります。" : MSG_KBN.Value = "1" : SYY.Focus()
            Exit Sub
        End If
        If Not IsDate(EYY.Text & "/01/01") Then
            MSG_STR.Value = "終了年度に誤りがあります。" : MSG_KBN.Value = "1" : EYY.Focus()
            Exit Sub
        End If
        ' Compares the two strings rather than dates; e.g. start "2021" and end "2020" gives
        ' "2021/01/01" > "2020/01/01" and is rejected.
        If SYY.Text & "/01/01" > EYY.Text & "/01/01" Then
            MSG_STR.Value = "処理年度の範囲に誤りがあります。" : MSG_KBN.Value = "1" : SYY.Focus()
            Exit Sub
        End If

        ' The hidden fields hold the validated "yyyy/01/01" texts, which are parsed with
        ' Date.Parse for every query below.
        NENDOS.Value = SYY.Text & "/01/01"
        NENDOE.Value = EYY.Text & "/01/01"

        ' HCD_INI is filled from the session on first load; if it is empty, no insurer is
        ' targeted.
        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。" : MSG_KBN.Value = "1"
            Exit Sub
        End If

        Dim db As New OdbcDbIf
        Dim jdb As New GanClass
        Dim err_flg As Boolean = False
        Dim Connected As Boolean = False
        Dim ErrMsg As String = String.Empty

        'g選択 定義
        '0:選択しない（単独保険者）
        '1:選択する（複数保険者）
        Dim g選択 As Integer = 0
        ' 1 targets every insurer in this prefecture whose 保険者マスタ.SEL is 1; 0 targets only
        ' HCD_INI.
        If 複保.Checked Then
            g選択 = 1
        End If

        Try
            db.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
            Connected = True
            ' Deletes for every checked entry share this transaction, so an exception from any of
            ' them reaches Catch and RollbackTransaction.
            db.BeginTransaction()
            ' Distinct skips an entry defined twice with equal fields. A definition whose _Id
            ' matches no control throws inside Try and is rolled back.
            For Each Info As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct
                If CType(Me.Page.FindControl(Info._Id), CheckBox).Checked Then
                    For Each TableName As String In Info._TableNames
                        ' Once err_flg is set, it stays set for the later entries in this loop, so
                        ' their log lines are skipped too.
                        If Not DeletJittaiCyousaData(db, TableName, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, g選択, Date.Parse(NENDOS.Value), Date.Parse(NENDOE.Value)) Then
                            err_flg = True
                        End If
                    Next
                    If Not err_flg Then
                        ' Log text names the entry, e.g. "実態調査データ削除（様式１（保険者票））".
                        cm.Log_Put(db, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "実態調査", String.Format("実態調査データ削除（{0}）", Info._YoshikiName), "")
                    End If
                End If
            Next
            ' The deletes are committed before the recount, so that UpdateJyoukyouF, which reads
            ' 月年有無表 on a connection of its own (cm.Refer2), sees what UpdateGetsunenUmu wrote.
            db.CommitTransaction()

            ' RunTiming 1 writes TOTAL = number of listed tables with data and 削除後total = the
            ' FLG01 result. With only the JCY0101 entry, both are 0 or both are 1. UpdateJyoukyouF
            ' then compares these two columns, so it must run before the RunTiming 2 call.
            If (UpdateGetsunenUmu(db, Integer.Parse(TCD_INI.Value), Integer.Parse(HCD_INI.Value), Date.Parse(NENDOS.Value), Date.Parse(NENDOE.Value), 1, g選択)) Then
                UpdateJyoukyouF(db, Integer.Parse(TCD_INI.Value), Integer.Parse(HCD_INI.Value), Date.Parse(NENDOS.Value), Date.Parse(NENDOE.Value), g選択)
            End If
            If (String.IsNullOrEmpty(ErrMsg)) Then
                ' RunTiming 2 sets TOTAL to the FLG01 result and resets 削除後total to 0, which
                ' leaves the comparison values used by UpdateJyoukyouF behind it.
                UpdateGetsunenUmu(db, Integer.Parse(TCD_INI.Value), Integer.Parse(HCD_INI.Value), Date.Parse(NENDOS.Value), Date.Parse(NENDOE.Value), 2, g選択)
            End If

            If (String.IsNullOrEmpty(ErrMsg)) Then
                MSG_STR.Value = "実態調査データ削除が終了しました。" : MSG_KBN.Value = "1"
            Else
                cm.LogWrite(String.Format("{0} {1}", MethodBase.GetCurrentMethod.Name, ErrMsg))
                MSG_STR.Value = "実態調査データ削除は行えませんでした。" : MSG_KBN.Value = "1"
            End If

        Catch ex As Exception
            MSG_STR.Value = "実態調査データ削除処理 " & ex.Message : MSG_KBN.Value = "1"
            db.RollbackTransaction()
        Finally
            ' Disconnect is only attempted when Connect returned normally.
            If Connected Then
                db.Disconnect()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves the checkbox states and typed years to Session so that Page_Load can restore them
    ''' after 複数選択.aspx redirects back.
    ''' </summary>
    Protected Sub 複数保険者_Click(sender As Object, e As EventArgs) Handles 複数保険者.Click
        'チェックボックス状態を保存
        SaveCheckBoxStatus()

        '処理年度を保存
        ConditionValueList(SYY.ID) = SYY.Text
        ConditionValueList(EYY.ID) = EYY.Text
        Session("ConditionValueList") = ConditionValueList

        ' Records this page in pm.gmenu and clears gmenu1 to gmenu3 before the updated Param is
        ' stored back in Session.
        pm.gmenu = "実態削除.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Response.Redirect("複数選択.aspx")
    End Sub
    ''' <summary>
    ''' Uses the same validation as 削除実行_Click, then deletes the progress rows (状況F with div 'T',
    ''' 月年有無表 with div 3) for the range. There is no explicit transaction, so the first DELETE
    ''' stands even if the second fails.
    ''' </summary>
    Protected Sub 状況有無_Click(sender As Object, e As EventArgs) Handles 状況有無.Click
        Dim cm As New ClsCommon
        Dim db As New OdbcDbIf
        Dim SQLStr As String = ""

        If SYY.Text = "" Then
            MSG_STR.Value = "開始年度が未入力です。" : MSG_KBN.Value = "1" : SYY.Focus()
            Exit Sub
        End If
        If EYY.Text = "" Then
            MSG_STR.Value = "終了年度が未入力です。" : MSG_KBN.Value = "1" : EYY.Focus()
            Exit Sub
        End If
        If Not IsDate(SYY.Text & "/01/01") Then
            MSG_STR.Value = "開始年度に誤りがあります。" : MSG_KBN.Value = "1" : SYY.Focus()
            Exit Sub
        End If
        If Not IsDate(EYY.Text & "/01/01") Then
            MSG_STR.Value = "終了年度に誤りがあります。" : MSG_KBN.Value = "1" : EYY.Focus()
            Exit Sub
        End If
        If SYY.Text & "/01/01" > EYY.Text & "/01/01" Then
            MSG_STR.Value = "処理年度の範囲に誤りがあります。" : MSG_KBN.Value = "1" : SYY.Focus()
            Exit Sub
        End If

        NENDOS.Value = SYY.Text & "/01/01"
        NENDOE.Value = EYY.Text & "/01/01"

        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。" : MSG_KBN.Value = "1"
            Exit Sub
        End If

        '0:選択しない（単独保険者）
        '1:選択する（複数保険者）
        Dim g選択 As Integer = IIf(複保.Checked, 1, 0)

        Try
            db.Connect("kokuho", "kokuho", "<DB_PASSWORD>", -1)
            SQLStr = ""
            ' Integer.Parse limits the tcd and hcd parts to numbers; the years go in as the quoted
            ' "yyyy/01/01" texts.
            SQLStr = SQLStr & " DELETE FROM 状況F as tb1"
            SQLStr = SQLStr & "  WHERE tb1.tcd = " & Integer.Parse(TCD_INI.Value)
            If (g選択 = 0) Then
                SQLStr = SQLStr & "    AND tb1.hcd = " & Integer.Parse(HCD_INI.Value)
            Else
                ' A correlated lookup keeps only rows whose insurer is marked SEL = 1 in 保険者マスタ.
                SQLStr = SQLStr & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            SQLStr = SQLStr & "    AND tb1.div = 'T'"
            ' BETWEEN is inclusive on both ends, e.g. 2019 to 2020 matches nendo from 2019/01/01
            ' through 2020/01/01.
            SQLStr = SQLStr & "    AND tb1.nendo BETWEEN '" & NENDOS.Value & "'"
            SQLStr = SQLStr & "                      AND '" & NENDOE.Value & "'"

            db.ExecuteSql5(SQLStr, -1)

            SQLStr = ""
            SQLStr = SQLStr + " DELETE FROM 月年有無表 as tb1"
            SQLStr = SQLStr + "  WHERE tb1.tcd = " & Integer.Parse(TCD_INI.Value)
            If (g選択 = 0) Then
                SQLStr = SQLStr & "    AND tb1.hcd = " & Integer.Parse(HCD_INI.Value)
            Else
                SQLStr = SQLStr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            SQLStr = SQLStr + "    AND tb1.div = 3"
            SQLStr = SQLStr + "    AND tb1.nendo BETWEEN '" & NENDOS.Value & "'"
            SQLStr = SQLStr + "                      AND '" & NENDOE.Value & "'"

            db.ExecuteSql5(SQLStr, -1)

            ' Unlike 削除実行_Click, this log entry gets the year range (NENDOS/NENDOE) rather than
            ' TUKIS/TUKIE.
            cm.Log_Put(db, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "実態調査", "削除処理（一括）進行状況", "")

            MSG_STR.Value = "進行状況をクリアしました。" : MSG_KBN.Value = "1"
        Catch ex As Exception
            MSG_STR.Value = "進行状況のクリア " & ex.Message : MSG_KBN.Value = "1"
        Finally
            db.Dispose()
            db.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the page's own session keys so that the next visit rebuilds the table list and
    ''' default years; "Param" is kept for the menu.
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        'セッションに格納されているIDを破棄する
        Session.Remove("CheckBoxStatus")
        Session.Remove("UpdateTableInfoTbl")
        Session.Remove("ConditionValueList")
        'メニュー画面に戻る
        Response.Redirect("補助MENU.aspx")
    End Sub

    ''' <summary>
    ''' CHK_Y01 posts back (AutoPostBack is set in Prs_ボタンCtrlOn), and this re-evaluates whether
    ''' 削除実行 may be pressed.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_Y01.CheckedChanged
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Switches the header between the multi-insurer label and the user's own insurer code and
    ''' name.
    ''' </summary>
    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged
        複数保険者.Enabled = IIf(複保.Checked, True, False)
        複数保険者.ForeColor = IIf(複保.Checked, System.Drawing.Color.Green, System.Drawing.Color.Gray)
        If 複保.Checked Then
            複数保険者.Enabled = True
            複数保険者.ForeColor = Drawing.Color.Green
            HCD.Text = ""
            HNM.Text = "複数保険者処理"
        Else
            複数保険者.Enabled = False
            複数保険者.ForeColor = Drawing.Color.Gray
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' The padded code goes into the condition as written, e.g. "HCD = 012", which is a
            ' numeric literal.
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & HCD.Text, "")
        End If
    End Sub

    ''' <summary>
    ''' Makes every defined checkbox enabled and black, with AutoPostBack so that each toggle
    ''' reaches SetDelButtonStatus.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOn()
        For Each Info As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct
            Dim c As CheckBox = CType(Me.Page.FindControl(Info._Id), CheckBox)
            c.Enabled = True
            c.ForeColor = Drawing.Color.Black
            c.AutoPostBack = True
        Next
    End Sub

    Private Sub Prs_ボタンCtrlOff()
        For Each Info As ControlTargetTableInfo In DeleteTableInfoTbl.Distinct
            Dim c As CheckBox = CType(Me.Page.FindControl(Info._Id), CheckBox)
            c.Enabled = True
            c.ForeColor = Drawing.Color.Gray
        Next

    End Sub

    ''' <summary>
    ''' Order matters: checkbox styling first, then the lock check that may hide 削除実行, and last the
    ''' enabled/colour state that depends on the checkboxes.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()
        Prs_ボタンCtrlOn()
        If (gken.Equals("1")) Then
            複数保険者.Enabled = IIf(複保.Checked, True, False)
            複数保険者.ForeColor = IIf(複保.Checked, System.Drawing.Color.Green, System.Drawing.Color.Gray)
        End If
        削除実行.Visible = True
        ' Only for gopt3 "1" or "2" is the lock consulted; a result of 1 hides the delete button
        ' entirely rather than disabling it.
        If gopt3 = "1" Or gopt3 = "2" Then
            If SysLock_Get() = 1 Then
                削除実行.Visible = False
            End If
        End If
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Enables the red delete button as soon as one defined checkbox is checked, stopping at the
    ''' first; with none checked, or an empty list, it stays gray and disabled.
    ''' </summary>
    Private Sub SetDelButtonStatus()
        Dim exchecked As Boolean = False
        For Each Info As ControlTargetTableInfo In DeleteTableInfoTbl
            Dim c As CheckBox = CType(Me.Page.FindControl(Info._Id), CheckBox)
            If c.Checked Then
                exchecked = True
                Exit For
            End If
        Next
        If (exchecked) Then
            削除実行.Enabled = True
            削除実行.ForeColor = Drawing.Color.Red
        Else
            削除実行.Enabled = False
            削除実行.ForeColor = Drawing.Color.Gray
        End If
    End Sub

#Region "実態調査データ削除"
    ''' <summary>
    ''' Reads the target insurers from 保険者マスタ (one HCD, or all SEL = 1 in the prefecture, in HCD
    ''' order), then issues one DELETE on gTBL per insurer for the NENDO range. It uses the caller's
    ''' connection and transaction. It returns True after the loop; exceptions are logged and
    ''' rethrown so that the caller rolls back.
    ''' </summary>
    Private Function DeletJittaiCyousaData(ByVal db As OdbcDbIf, ByVal gTBL As String, ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gSEL As Integer, ByVal gNendoS As Date, ByVal gNendoE As Date) As Boolean
        Dim dr As Odbc.OdbcDataReader = Nothing
        DeletJittaiCyousaData = False

        Dim sqlStr As New StringBuilder
        Dim updStr As New StringBuilder
        sqlStr.Append("Select TCD, HCD From 保険者マスタ")
        sqlStr.Append(String.Format(" Where TCD = {0}", gTCD))
        If gSEL = 0 Then
            sqlStr.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            sqlStr.Append(" And SEL = 1")
        End If
        sqlStr.Append(" Order By HCD")
        sqlStr.Append(";")

        Try
            ' The insurer reader stays open while the per-insurer DELETEs run on the same db
            ' object.
            dr = db.ExecuteSql2(sqlStr.ToString, -1)
            While dr.Read
                updStr.Clear()
                updStr.Append(String.Format("Delete From {0}", gTBL))
                ' Dates are inserted in the current culture's default Date.ToString format inside
                ' quotes; TCD is quoted here while HCD is not.
                updStr.Append(String.Format(" Where TCD = '{0}' And HCD = {1} And NENDO Between '{2}' And '{3}'", dr("TCD"), dr("HCD"), gNendoS, gNendoE))
                updStr.Append(";")
                ' ExecuteSql2 returns a reader even for a DELETE, so it is disposed at once.
                db.ExecuteSql2(updStr.ToString, -1).Dispose()
            End While
            DeletJittaiCyousaData = True
        Catch ex As Exception
            LogWrite("基盤削除", MethodBase.GetCurrentMethod.Name, ex)
            Throw ex
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try
        Return DeletJittaiCyousaData
    End Function
#End Region

#Region "月年有無表"
    ''' <summary>
    ''' For each 月年有無表 row with DIV 3 in the range, this rebuilds the flag columns. FLGnn is set
    ''' from whether the listed table has rows for that NENDO/TCD/HCD, FLG02 to FLG30 are set to 0,
    ''' and TOTAL and 削除後total are set according to RunTiming. Each UPDATE runs while the outer
    ''' reader is still open.
    ''' </summary>
    Private Function UpdateGetsunenUmu(ByVal db As OdbcDbIf, ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gNendoS As Date, ByVal gNendoE As Date, ByVal RunTiming As Integer, Optional ByVal g選択 As Integer = 0) As Boolean
        Dim updStr As New StringBuilder
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim error_flg As String = String.Empty
        Dim HasData_flg As String
        Dim HasData_cnt As Integer

        Dim JCYNendoList As New List(Of DefSettingFlag)
        JCYNendoList.Add(New DefSettingFlag("JCY0101", 1))

        UpdateGetsunenUmu = False
        Try
            updStr.Append("Select * From 月年有無表 as t1")
            updStr.Append(String.Format(" Where t1.NENDO Between '{0}' AND '{1}' And t1.TCD = {2} And t1.DIV = 3", gNendoS, gNendoE, gTCD))
            ' Insurer selection is done in SQL by inlining g選択 into both OR branches, e.g. g選択 0
            ' and HCD 12 give "((0 = 0 AND t1.HCD = 12) OR (... AND 0 = 1))", so only HCD 12
            ' matches.
            updStr.Append(String.Format(" AND (({0} = 0 AND t1.HCD = {1}) OR ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND {0} = 1))", g選択, gHCD))
            updStr.Append(";")
            dr = db.ExecuteSql2(updStr.ToString, -1)
            If dr.HasRows Then
                While dr.Read
                    HasData_flg = "0"
                    HasData_cnt = 0
                    updStr.Clear()

                    updStr.Append("UPDATE 月年有無表 SET")
                    ' Assigns NENDO, TCD and HCD their current values, so only the flags and
                    ' totals actually change.
                    updStr.Append(String.Format(" NENDO='{0}', TCD={1}, HCD={2}", dr("NENDO"), dr("TCD"), dr("HCD")))
                    For Each NendoDef As DefSettingFlag In JCYNendoList
                        ' Pads the flag number to two digits, e.g. 1 becomes "FLG01".
                        updStr.Append(String.Format(", FLG{0} = ", NendoDef._FlgNo.ToString.PadLeft(2, "0"c)))
                        ' With pKbn 1, Exist returns True when at least one row matches.
                        If Exist(db, 1, NendoDef._TargetTable, "HCD", String.Format("NENDO = '{0}' And TCD = {1} And HCD = {2}", dr("NENDO"), dr("TCD"), dr("HCD"))) Then
                            updStr.Append("1")
                            ' Only FLG01's table decides HasData_flg, while HasData_cnt counts
                            ' every listed table that has data.
                            If NendoDef._FlgNo = 1 Then
                                HasData_flg = "1"
                            End If
                            HasData_cnt += 1
                        Else
                            updStr.Append("0")
                        End If
                    Next
                    ' FLG01 is the only flag column not cleared here, matching the single FLG01
                    ' entry in JCYNendoList.
                    For i As Integer = 2 To 30
                        updStr.Append(String.Format(", FLG{0} = 0", i.ToString.PadLeft(2, "0"c)))
                    Next

                    '年度データ削除時、削除後totalを更新
                    'RunTiming 押団ボタンのタイミングを指定する。
                    '1:削除ボタン押下
                    '2:状況有無ボタン押下
                    If (RunTiming = 1) Then
                        ' E.g. JCY0101 still has rows for that year: TOTAL = 1 and 削除後total = 1;
                        ' after a full delete both become 0.
                        updStr.Append(String.Format(", TOTAL = {0}, 削除後total = {1}", HasData_cnt.ToString, HasData_flg))
                    ElseIf (RunTiming = 2) Then
                        ' Any RunTiming other than 1 or 2 leaves TOTAL and 削除後total untouched.
                        updStr.Append(String.Format(", TOTAL = {0}, 削除後total = 0", HasData_flg))
                    End If

                    ' The key, including DIV, is taken from the row just read, so the UPDATE
                    ' targets that row's key.
                    updStr.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And Div = {3}", dr("NENDO"), dr("TCD"), dr("HCD"), dr("DIV")))
                    updStr.Append(";")
                    db.ExecuteSql5(updStr.ToString, -1)
                End While
            End If
            If error_flg = String.Empty Then
                UpdateGetsunenUmu = True
            Else
                cm.LogWrite(String.Format("{0} {1}", MethodBase.GetCurrentMethod.Name, error_flg))
            End If
        Catch ex As Exception
            LogWrite("実態削除", MethodBase.GetCurrentMethod.Name, ex)
            Throw ex
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        Return UpdateGetsunenUmu
    End Function
#End Region

#Region "状況F"
    ''' <summary>
    ''' For each 状況F row with DIV 'T' in the range, this reads Flg01, TOTAL and 削除後Total of the
    ''' matching 月年有無表 DIV 3 row and rewrites the progress flags and check/print timestamps from
    ''' them.
    ''' </summary>
    Private Function UpdateJyoukyouF(ByVal db As OdbcDbIf, ByVal gTCD As Integer, ByVal gHCD As Integer, ByVal gNendoS As Date, ByVal gNendoE As Date, Optional ByVal g選択 As Integer = 0) As Boolean
        Dim updStr As New StringBuilder
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim error_flg As String = String.Empty

        UpdateJyoukyouF = False
        Try
            updStr.Append("Select * From 状況F as t1")
            updStr.Append(String.Format(" Where t1.NENDO Between '{0}' AND '{1}' And t1.TCD = {2} And t1.DIV = 'T'", gNendoS, gNendoE, gTCD))
            updStr.Append(String.Format(" AND (({0} = 0 AND t1.HCD = {1}) OR ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND {0} = 1))", g選択, gHCD))
            updStr.Append(";")
            dr = db.ExecuteSql2(updStr.ToString, -1)
            If dr.HasRows Then
                Dim g更新f As Integer = 0, g総数 As Integer = 0, g削除後Total As Integer = 0
                While dr.Read
                    ' Three separate Refer2 lookups on the same 月年有無表 key; Convert.ToInt32 turns
                    ' the returned values into numbers for the comparisons below.
                    g更新f = Convert.ToInt32(cm.Refer2("月年有無表", "Flg01", String.Format("NENDO='{0}' And TCD = {1} And HCD = {2} And DIV = 3", dr("NENDO"), dr("TCD"), dr("HCD")), ""))
                    g総数 = Convert.ToInt32(cm.Refer2("月年有無表", "TOTAL", String.Format("NENDO='{0}' And TCD = {1} And HCD = {2} And DIV = 3", dr("NENDO"), dr("TCD"), dr("HCD")), ""))
                    g削除後Total = Convert.ToInt32(cm.Refer2("月年有無表", "削除後Total", String.Format("NENDO='{0}' And TCD = {1} And HCD = {2} And DIV = 3", dr("NENDO"), dr("TCD"), dr("HCD")), ""))

                    updStr.Clear()
                    updStr.Append("UPDATE 状況F SET")
                    ' 前処理f and 画面f are set to 1 for every matched row; 更新f and ﾁｪｯｸf follow Flg01.
                    updStr.Append(String.Format(" NENDO='{0}', TCD={1}, HCD={2}, 前処理f = 1, 画面f = 1", dr("NENDO"), dr("TCD"), dr("HCD")))
                    updStr.Append(String.Format(", 更新f = {0}", IIf(g更新f = 1, "1", "0")))
                    updStr.Append(String.Format(", ﾁｪｯｸf = {0}", IIf(g更新f = 1, "1", "0")))
                    ' These flags become 1 only when TOTAL equals 削除後Total, e.g. 1 and 1 give 1;
                    ' after the RunTiming 2 call (TOTAL 1, 削除後total 0) they would give 0.
                    updStr.Append(String.Format(", ﾁｪｯｸ未f = {0}", IIf(g総数 = g削除後Total, "1", "0")))
                    updStr.Append(String.Format(", 印刷f = {0}", IIf(g総数 = g削除後Total, "1", "0")))
                    updStr.Append(String.Format(", 集計f = {0}", IIf(g総数 = g削除後Total, "1", "0")))
                    updStr.Append(String.Format(", ﾌﾛｯﾋﾟｨf = {0}", IIf(g総数 = g削除後Total, "1", "0")))
                    updStr.Append(String.Format(", 完了f = {0}", IIf(g総数 = g削除後Total, "1", "0")))
                    ' A stored date or time is kept only when the totals match and the column is
                    ' not null; otherwise the column is set to null.
                    updStr.Append(String.Format(", ﾁｪｯｸ日付 = {0}", IIf(g総数 = g削除後Total And Not IsDBNull(dr("ﾁｪｯｸ日付")), String.Format("'{0}'", dr("ﾁｪｯｸ日付")), "null")))
                    updStr.Append(String.Format(", ﾁｪｯｸ時間 = {0}", IIf(g総数 = g削除後Total And Not IsDBNull(dr("ﾁｪｯｸ時間")), String.Format("'{0}'", dr("ﾁｪｯｸ時間")), "null")))
                    updStr.Append(String.Format(", 印刷日付 = {0}", IIf(g総数 = g削除後Total And Not IsDBNull(dr("印刷日付")), String.Format("'{0}'", dr("印刷日付")), "null")))
                    updStr.Append(String.Format(", 印刷時間 = {0}", IIf(g総数 = g削除後Total And Not IsDBNull(dr("印刷時間")), String.Format("'{0}'", dr("印刷時間")), "null")))
                    ' Div is quoted because 状況F.div holds text such as 'T'.
                    updStr.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And Div = '{3}'", dr("NENDO"), dr("TCD"), dr("HCD"), dr("DIV")))
                    updStr.Append(";")
                    db.ExecuteSql5(updStr.ToString, -1)
                End While
            End If
            If error_flg = String.Empty Then
                UpdateJyoukyouF = True
            Else
                cm.LogWrite(String.Format("{0} {1}", MethodBase.GetCurrentMethod.Name, error_flg))
            End If
        Catch ex As Exception
            LogWrite("実態削除", MethodBase.GetCurrentMethod.Name, ex)
            Throw ex
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        Return UpdateJyoukyouF
    End Function
#End Region

    ''' <summary>
    ''' Captures every defined checkbox by ID before leaving for 複数選択.aspx.
    ''' </summary>
    Private Sub SaveCheckBoxStatus()
        CheckBoxStatusTbl.Clear()

        For Each Info As ControlTargetTableInfo In DeleteTableInfoTbl
            Dim c As CheckBox = CType(Me.Page.FindControl(Info._Id), CheckBox)
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(c.ID, c.Text, c.Checked))
        Next

        ' 複保 is saved only for gken "1", the only case in which it is shown.
        If gken.Equals("1") Then
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(複保.ID, 複保.Text, 複保.Checked))
        End If

        Session("CheckBoxStatus") = CheckBoxStatusTbl
    End Sub

    ''' <summary>
    ''' Called on first load for gken "1"; it does nothing when no snapshot exists in Session.
    ''' </summary>
    Private Sub LoadCheckBoxStatus()
        If Session("CheckBoxStatus") IsNot Nothing Then
            CheckBoxStatusTbl.Clear()

            CheckBoxStatusTbl = CType(Session("CheckBoxStatus"), List(Of CheckBoxStatusInfo))
            For Each Info As CheckBoxStatusInfo In CheckBoxStatusTbl
                ' A saved ID with no matching control makes the cast return Nothing, and the next
                ' line then throws.
                Dim c As CheckBox = CType(Me.Page.FindControl(Info._Id), CheckBox)
                c.Checked = Info._Checked
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds "SELECT pData FROM pTable [WHERE pCond];" and reports row existence. pKbn 1 returns
    ''' True when rows exist; any other pKbn inverts the result. Failures are logged and rethrown
    ''' with the method name prefixed to the message.
    ''' </summary>
    Public Function Exist(ByVal db As OdbcDbIf, ByVal pKbn As Integer, ByVal pTable As String, ByVal pData As String, Optional ByVal pCond As String = "") As Boolean
        Exist = False
        Dim ProcName As String = MethodBase.GetCurrentMethod.Name
        Dim SQLStr As String = ""
        SQLStr = "SELECT " & pData & " FROM " & pTable
        If pCond <> "" Then
            SQLStr = SQLStr & " WHERE " & pCond
        End If
        SQLStr = SQLStr & ";"
        Try
            Dim dr As Odbc.OdbcDataReader = db.ExecuteSql2(SQLStr, -1)
            If dr.HasRows Then
                ' E.g. pKbn 2 with no matching rows returns True.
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
            LogWrite("基盤削除", MethodBase.GetCurrentMethod.Name, ex)
            ' Wraps the original exception as the inner exception, so the cause stays available to
            ' the caller.
            Throw New Exception(String.Format("{0} {1}", ProcName, ex.Message), ex)
        End Try
        Return Exist
    End Function

    ''' <summary>
    ''' Writes one log line with the client IP, browser name and version, session ID, user,
    ''' class_function label, exception source and message.
    ''' </summary>
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)
        Dim userip As String = Web.HttpContext.Current.Request.UserHostAddress
        Dim BrowserInfo = Request.Browser.Browser & Request.Browser.Version
        Dim sessKey As String = String.Empty
        Dim chkUser As String = guserid
        ' Falls back to Session("USERID") only when guserid is the empty string; Nothing does not
        ' match String.Empty.Equals.
        If String.Empty.Equals(chkUser) AndAlso Session("USERID") IsNot Nothing Then
            chkUser = CStr(Session.Item("USERID"))
        End If
        If Session IsNot Nothing Then
            sessKey = Session.SessionID
        End If
        cm.LogWrite(String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5} 例外発生 {6}: {7}",
                                  userip,
                                  BrowserInfo,
                                  sessKey,
                                  chkUser,
                                  ClassName,
                                  FunctionName,
                                  ex.Source,
                                   ex.Message))
    End Sub

#Region "ログイン用システムロック取得"
    ''' <summary>
    ''' Opens its own connection (ConnectKyo) to read the ALLANEX_YM lock year for this prefecture
    ''' and the user's HCD from KLUSER. It returns 1, which hides 削除実行, when the lock date is on or
    ''' after the start or end year. It returns 0 when there is no row, a null value or an
    ''' unparsable date, and 1 on any exception.
    ''' </summary>
    Protected Function SysLock_Get() As Integer
        Dim db As New OdbcDbIf
        Dim dr As Odbc.OdbcDataReader = Nothing
        Dim SQLStr As String = ""
        Dim klk5310 As String = ""
        Dim sdate As String = ""
        Dim edate As String = ""

        SysLock_Get = 0

        If IsDate(SYY.Text & "/01/01") Then
            sdate = SYY.Text & "/01/01"
        End If
        If IsDate(EYY.Text & "/01/01") Then
            edate = EYY.Text & "/01/01"
        End If

        Try
            db.ConnectKyo("klkyo", "kokuho", "<DB_PASSWORD>", -1)
            SQLStr = ""
            SQLStr = SQLStr & " select"
            SQLStr = SQLStr & " ALLANEX_YM"
            SQLStr = SQLStr & " from KLSYSLOCK"
            SQLStr = SQLStr & " where ALLANEX = 1"
            SQLStr = SQLStr & "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' The insurer is resolved from KLUSER by the logged-in ID rather than taken from
            ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.
            SQLStr = SQLStr & "   and HCD = (select HCD from KLUSER where ID = '" & guserid & "')"
            SQLStr = SQLStr & ";"
            dr = db.ExecuteSql2(SQLStr, -1)
            If dr.HasRows Then
                dr.Read()
                If Not IsDBNull(dr("ALLANEX_YM")) Then
                    ' "/01/01" is appended, so a year value such as 2020 becomes "2020/01/01"; any
                    ' value that does not then parse leads to 0 below.
                    klk5310 = dr("ALLANEX_YM") & "/01/01"
                Else
                    klk5310 = ""
                End If

                If Not IsDate(klk5310) Or Not IsDate(sdate) Or Not IsDate(edate) Then
                    SysLock_Get = 0
                Else
                    ' E.g. lock 2020 with years 2019 to 2021: 2020/01/01 >= 2019/01/01, so the
                    ' result is 1.
                    If Date.Parse(klk5310) >= Date.Parse(sdate) Or Date.Parse(klk5310) >= Date.Parse(edate) Then
                        SysLock_Get = 1
                    Else
                        SysLock_Get = 0
                    End If
                End If
            Else
                SysLock_Get = 0
            End If
        Catch ex As Exception
            ' Any failure reading the lock counts as locked.
            SysLock_Get = 1
        Finally
            If dr IsNot Nothing Then dr.Dispose()
            db.Dispose()
            db.Disconnect()
        End Try
    End Function
#End Region

End Class
