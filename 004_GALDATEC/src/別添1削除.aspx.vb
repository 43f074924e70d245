Imports System.Data.Odbc
Imports System.Drawing

Public Class 別添1削除
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Describes one deletable form. _Id is the ID of the check box on this page that selects the
    ''' form, _YoshikiName is put into the operation log text, and _TableNames lists every table
    ''' that is cleared when that box is checked.
    ''' </summary>
    Private Structure ControlTargetTableInfo

        Public _Id As String
        Public _YoshikiName As String
        Public _Kbn As Integer
        Public _TableNames As List(Of String)

        Public Sub New(Id As String, YoshikiName As String, Kbn As Integer, TableNames As List(Of String))
            _Id = Id
            _YoshikiName = YoshikiName
            _Kbn = Kbn
            _TableNames = TableNames
        End Sub
    End Structure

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

    ''' <summary>
    ''' These page-level values are copied from the session parameter block on each request by
    ''' Page_Load. Event handlers run after Page_Load, so they can rely on them being filled.
    ''' </summary>
    Dim guserid As String                                ' USER I/F
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                             ' 都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                              ' 保険者番号
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer


    ''' <summary>
    ''' Prs_ボタンCtrl leaves the form check boxes disabled when this is "1".
    ''' </summary>
    Dim gken As String = "" '権限
    ''' <summary>
    ''' When this is "1" or "2", Prs_ボタンCtrl asks SysLock_Get whether the chosen months are locked,
    ''' and hides the action buttons if they are.
    ''' </summary>
    Dim gopt3 As String = ""
    Dim gLock As Integer = 0
    Dim gmenu As String
    Dim gikbn1, gikbn2, gikbn3 As Integer
    Dim gskbn1, gskbn2, gskbn3 As String
    Dim gCd1, gCd2, gCd3, gCd4, gCd5 As Integer
    Dim gchkkey As String
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = Nothing

    Const StHcd全 = 1
    Const EdHcd全 = 887
    Const StHcd市 = 1
    Const EdHcd市 = 299
    ''' <summary>
    ''' Insurer numbers 300 through 887 are the only ones for which Prs_ボタンCtrl enables the form
    ''' check boxes.
    ''' </summary>
    Const StHcd組 = 300
    Const EdHcd組 = 887

    ' 様式テーブル情報
    Private DeleteTableInfoTbl As New List(Of ControlTargetTableInfo)
    ' 別添1チェックボックス情報（チェック状況退避エリア）
    Private CheckBoxStatusTbl As New List(Of CheckBoxStatusInfo)

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        guserid = pm.guserid      ' USER I/F
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ          ' 都道府県番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ           ' 保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ          ' 処理年月（サーバー日付）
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

        ' The form table is built once per session and reused on later postbacks. 終了_Click removes
        ' it, so the next visit starts from a fresh list.
        If Session("DeleteTableInfoTbl") Is Nothing Then
            DeleteTableInfoTbl.Clear()
            ' Checking CHK_GA clears one table. Checking CHK_GB clears five tables, one after
            ' another, inside the same transaction.
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_GA", "別添１", 3, New List(Of String) From {{"HENKT01"}}))
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_GB", "別添１－２", 3, New List(Of String) From {{"HENKT12"}, {"HENKT122"}, {"HENKT123"}, {"HENKT124"}, {"HENKT125"}}))
            Session("DeleteTableInfoTbl") = DeleteTableInfoTbl
        Else
            DeleteTableInfoTbl = CType(Session("DeleteTableInfoTbl"), List(Of ControlTargetTableInfo))
        End If

        USERID.Value = guserid

        ' Fields are filled from the session only on the first request. On postbacks the values
        ' the user typed in the text boxes are kept.
        If Not IsPostBack Then
            bodyid.Style.Item("background-color") = "#F0F8F1"   ' 色に変更があればここで設定
            SYSTEM1.Value = cm.Refer("運用環境", "SYSTEM", "", "")           ' KLGG運用管理のO/P環境設定
            MENU.Value = gmenu

            ' 都道府県コード・名称
            TCD_INI.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' The prefecture number is zero-padded to two digits for display, for example 5
            ' becomes "05". The insurer number below is padded to three digits, for example 42
            ' becomes "042".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")

            ' 保険者コード・名称
            HCD_INI.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            HNM_INI.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = HNM_INI.Value


            TUKIS.Value = gﾈﾝｹﾞﾂ
            TUKIE.Value = gﾈﾝｹﾞﾂ
            SYM.Text = gﾈﾝｹﾞﾂ.ToString("yyyy/MM")
            EYM.Text = gﾈﾝｹﾞﾂ.ToString("yyyy/MM")
            年月.Text = cm.GetWareki(gﾈﾝｹﾞﾂ.ToString("yyyyMMdd")) & "年" & gﾈﾝｹﾞﾂ.ToString("M月")


            NENDOS.Value = gﾈﾝﾄﾞ
            NENDOE.Value = gﾈﾝﾄﾞ
            SYY.Text = gﾈﾝﾄﾞ.ToString("yyyy")
            EYY.Text = gﾈﾝﾄﾞ.ToString("yyyy")

            ' When the fiscal-year date equals 2019/01/01, the label is computed from that date
            ' plus five months (2019/06/01) instead of from the date itself.
            If gﾈﾝﾄﾞ = "2019/01/01" Then
                年度.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
            Else
                年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            End If

            SYM.Attributes.Add("onfocus", "this.select();")
            EYM.Attributes.Add("onfocus", "this.select();")
            SYY.Attributes.Add("onfocus", "this.select();")
            EYY.Attributes.Add("onfocus", "this.select();")

            ' The year inputs are hidden, but 削除実行_Click still validates them. They carry the
            ' fiscal year set here, for example "2019".
            SYY.Visible = False
            EYY.Visible = False

            SYM.Focus()

            削除実行.OnClientClick = "return confirm('別添１データの削除を行います。よろしいですか？')"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"


        End If

        ' Runs on every request, postbacks included, so check-box availability and button
        ' visibility are recomputed before any click handler runs.
        Prs_ボタンCtrl()

    End Sub

    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click
        Dim cm As New ClsCommon

        ' The checks run in order and stop at the first failure. Each failure posts a message and
        ' a kind flag back and moves focus to the offending box. A month such as "2023/04" is
        ' tested as "2023/04/01", so "2023/13" fails as an invalid date.
        If SYM.Text = "" Then
            MSG_STR.Value = "開始年月が未入力です。"
            MSG_KBN.Value = "1"
            SYM.Focus()
            Exit Sub
        End If
        If EYM.Text = "" Then
            MSG_STR.Value = "終了年月が未入力です。"
            MSG_KBN.Value = "1"
            EYM.Focus()
            Exit Sub
        End If
        If Not IsDate(SYM.Text & "/01") Then
            MSG_STR.Value = "開始年月に誤りがあります。"
            MSG_KBN.Value = "1"
            SYM.Focus()
            Exit Sub
        End If
        If Not IsDate(EYM.Text & "/01") Then
            MSG_STR.Value = "終了年月に誤りがあります。"
            MSG_KBN.Value = "1"
            EYM.Focus()
            Exit Sub
        End If
        ' Months are compared as dates, so 2023/04 through 2023/03 is rejected as a reversed
        ' range.
        If CDate(SYM.Text & "/01") > CDate(EYM.Text & "/01") Then
            MSG_STR.Value = "処理年月の範囲に誤りがあります。"
            MSG_KBN.Value = "1"
            SYM.Focus()
            Exit Sub
        End If

        If SYY.Text = "" Then
            MSG_STR.Value = "開始年度が未入力です。"
            MSG_KBN.Value = "1"
            SYY.Focus()
            Exit Sub
        End If
        If EYY.Text = "" Then
            MSG_STR.Value = "終了年度が未入力です。"
            MSG_KBN.Value = "1"
            EYY.Focus()
            Exit Sub
        End If
        If Not IsDate(SYY.Text & "/01/01") Then
            MSG_STR.Value = "開始年度に誤りがあります。"
            MSG_KBN.Value = "1"
            SYY.Focus()
            Exit Sub
        End If
        If Not IsDate(EYY.Text & "/01/01") Then
            MSG_STR.Value = "終了年度に誤りがあります。"
            MSG_KBN.Value = "1"
            EYY.Focus()
            Exit Sub
        End If
        If SYY.Text & "/01/01" > EYY.Text & "/01/01" Then
            MSG_STR.Value = "処理年度の範囲に誤りがあります。"
            MSG_KBN.Value = "1"
            SYY.Focus()
            Exit Sub
        End If

        ' The hidden fields hold the first-of-month form of the range, for example "2023/04/01".
        ' The delete loop below parses them back into dates.
        TUKIS.Value = SYM.Text & "/01"          ' 処理年月ＦＲＯＭ
        TUKIE.Value = EYM.Text & "/01"          ' 処理年月ＴＯ

        NENDOS.Value = SYY.Text & "/01/01"      ' 処理年度ＦＲＯＭ
        NENDOE.Value = EYY.Text & "/01/01"      ' 処理年度ＴＯ

        ' NO SELが存在しない場合はエラー
        Dim nosel_flg As Boolean = True
        ' At least one form check box must be ticked before anything is deleted.
        For Each tb In DeleteTableInfoTbl
            Dim chk As CheckBox = CType(Me.Page.FindControl(tb._Id), CheckBox)
            If chk.Checked Then
                nosel_flg = False
                Exit For
            End If
        Next
        If nosel_flg Then
            MSG_STR.Value = "削除を行う様式を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        ' 保険者選択がされていなければエラー
        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        Dim db As New OdbcDbIf
        Dim DB_Connect_Flg = False
        Dim IsReturn As Boolean = False

        Dim dt As New GanClass
        Dim da As Integer = 0
        Dim Result As String = String.Empty

        Try
            ' DB接続
            db.Connect("kokuho", "kokuho", "kokuho", -1)
            DB_Connect_Flg = True

            ' All selected tables are deleted inside one transaction. The catch block rolls it
            ' back on any exception, including exceptions rethrown by DeleteBettenData.
            db.BeginTransaction()

            ' Distinct compares the structures field by field, so it removes only entries that are
            ' identical in every field.
            For Each tbl In DeleteTableInfoTbl.Distinct
                Dim chk As CheckBox = CType(Me.Page.FindControl(tbl._Id), CheckBox)
                If chk.Checked Then     ' チェック有

                    ' da is 0, so DeleteBettenData works on the single logged-in insurer rather
                    ' than on every insurer flagged SEL = 1.
                    For Each table_name In tbl._TableNames
                        ' データ削除処理
                        If Not DeleteBettenData(db, table_name, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Date.Parse(NENDOS.Value), Date.Parse(NENDOE.Value), Date.Parse(TUKIS.Value), Date.Parse(TUKIE.Value), da) Then
                            ' DeleteBettenData returns False when no insurer master row matches.
                            ' Once that happens the flag stays set, later forms are no longer
                            ' logged, and the commit is skipped.
                            IsReturn = True
                        End If
                    Next

                    If Not IsReturn Then
                        cm.Log_Put(db, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "別添１", String.Format("別添１データ削除（{0}）", tbl._YoshikiName), "")
                    End If
                End If
            Next

            If Not IsReturn Then
                ' The progress table is cleared only after the data deletion has been committed.
                db.CommitTransaction()

                '進行状況更新
                DeleteJyoukyouF(db, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Date.Parse(TUKIS.Value), Date.Parse(TUKIE.Value), da)

                If String.IsNullOrEmpty(Result) Then
                    MSG_STR.Value = "別添１データ削除処理が終了しました。"
                    MSG_KBN.Value = "1"
                Else
                    cm.LogWrite(String.Format("{0} {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, Result))
                    MSG_STR.Value = String.Format("別添１データ削除は終了しましたが、状況Ｆテーブル更新が{0}行えませんでした。", vbCrLf)
                    MSG_KBN.Value = "1"
                End If
            Else
                MSG_STR.Value = "別添１データの削除が行えませんでした。"
                MSG_KBN.Value = "1"
            End If
        Catch ex As Exception
            db.RollbackTransaction()
            LogWrite("別添1削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            MSG_STR.Value = "別添１データ削除処理 " & ex.Message
            MSG_KBN.Value = "1"
        Finally

            If DB_Connect_Flg Then
                db.Disconnect()
            End If

        End Try
        Exit Sub

    End Sub

    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click

        Prs_ボタンCtrl()

        ' Only boxes that Prs_ボタンCtrl left enabled are ticked. Disabled boxes stay unchecked, so
        ' select-all cannot bypass the permission and insurer-range rule.
        For Each ti In DeleteTableInfoTbl.Distinct
            Dim chk As CheckBox = CType(Me.Page.FindControl(ti._Id), CheckBox)
            If chk.Enabled Then
                chk.Checked = True
            End If
        Next

        SetDelButtonStatus()

    End Sub

    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click

        ' Every box is cleared whether or not it is enabled. SetDelButtonStatus then disables the
        ' delete button.
        For Each ti In DeleteTableInfoTbl.Distinct
            Dim chk As CheckBox = CType(Me.Page.FindControl(ti._Id), CheckBox)
            chk.Checked = False
        Next

        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' Clears the progress rows for the logged-in insurer. It validates the month range only; the
    ''' fiscal year is not checked.
    ''' </summary>
    Protected Sub 状況有無_Click(sender As Object, e As EventArgs) Handles 状況有無.Click
        Dim cm = New ClsCommon
        Dim db = New OdbcDbIf
        Dim sql = ""

        If SYM.Text = "" Then
            MSG_STR.Value = "開始年月が未入力です。"
            MSG_KBN.Value = "1"
            SYM.Focus()
            Exit Sub
        End If
        If EYM.Text = "" Then
            MSG_STR.Value = "終了年月が未入力です。"
            MSG_KBN.Value = "1"
            EYM.Focus()
            Exit Sub
        End If
        If Not IsDate(SYM.Text & "/01") Then
            MSG_STR.Value = "開始年月に誤りがあります。"
            MSG_KBN.Value = "1"
            SYM.Focus()
            Exit Sub
        End If
        If Not IsDate(EYM.Text & "/01") Then
            MSG_STR.Value = "終了年月に誤りがあります。"
            MSG_KBN.Value = "1"
            EYM.Focus()
            Exit Sub
        End If
        If CDate(SYM.Text & "/01") > CDate(EYM.Text & "/01") Then
            MSG_STR.Value = "処理年月の範囲に誤りがあります。"
            MSG_KBN.Value = "1"
            SYM.Focus()
            Exit Sub
        End If

        TUKIS.Value = SYM.Text & "/01"          ' 処理年月ＦＲＯＭ
        TUKIE.Value = EYM.Text & "/01"          ' 処理年月ＴＯ

        ' 保険者選択がされていなければエラー
        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        Try
            db.Connect("kokuho", "kokuho", "kokuho", -1)

            sql = ""
            ' A single statement removes every DIV 'B' row in the month range. For example, months
            ' 2023/04 to 2023/06 become tuki between '2023/04/01' and '2023/06/01'.
            sql += " DELETE FROM 状況F as tb1"
            sql += "  WHERE tb1.tcd = " & CStr(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
            sql += "    AND tb1.hcd = " & CStr(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
            sql += "    AND tb1.div = 'B'"
            sql += "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
            sql += "                      AND '" & TUKIE.Value & "'"
            db.ExecuteSql5(sql, -1)

            cm.Log_Put(db, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "別添１", "削除処理（一括）進行状況", "")

            MSG_STR.Value = "進行状況をクリアしました。"
            MSG_KBN.Value = "1"


        Catch ex As Exception
            MSG_STR.Value = "進行状況のクリア " & ex.Message
            MSG_KBN.Value = "1"

        Finally
            db.Dispose()
            db.Disconnect()
        End Try
    End Sub
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        ' Removing the cached form table here makes the next visit rebuild it in Page_Load.
        Session.Remove("DeleteTableInfoTbl")
        Response.Redirect("補助MENU.aspx")
    End Sub

    ''' <summary>
    ''' The boxes post back automatically once Prs_ボタンCtrlOn enables them, so ticking or clearing
    ''' one immediately updates the delete button.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_GA.CheckedChanged, CHK_GB.CheckedChanged

        SetDelButtonStatus()

    End Sub
    ''' <summary>
    ''' Recomputes which controls are usable. All form boxes start disabled. They are enabled only
    ''' when gken is not "1" and the insurer number is within 300–887. The action buttons are then
    ''' shown, and hidden again when the lock check reports 1.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()

        Prs_ボタンCtrlOff()

        If gken <> "1" Then                       ' >>> 閲覧者の時は使用不可） 

            If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd組 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd組 Then                         ' 市・国保選択時（特例）
                Prs_ボタンCtrlOn()
            End If

        End If

        削除実行.Visible = True
        状況有無.Visible = True

        If gopt3 = "1" Or gopt3 = "2" Then
            If SysLock_Get() = 1 Then
                削除実行.Visible = False
                状況有無.Visible = False

            End If
        End If

        ' 削除ボタンの状態設定
        SetDelButtonStatus()


    End Sub

    ''' <summary>
    ''' Enables each form check box, shows it in black, and turns on automatic postback so
    ''' SEL_CheckedChanged fires when its state changes.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOn()

        For Each Item In DeleteTableInfoTbl.Distinct
            Dim chk As CheckBox = CType(Me.Page.FindControl(Item._Id), CheckBox)
            chk.Enabled = True
            chk.ForeColor = Color.Black
            chk.AutoPostBack = True
        Next

    End Sub

    ''' <summary>
    ''' Disables and greys out each form check box, which is the starting state before Prs_ボタンCtrl
    ''' decides whether to enable them.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOff()
        For Each tbl In DeleteTableInfoTbl.Distinct
            Dim chk As CheckBox = CType(Me.Page.FindControl(tbl._Id), CheckBox)
            chk.Enabled = False
            chk.ForeColor = Color.Gray
        Next

    End Sub
    ''' <summary>
    ''' Finds the target insurers in the insurer master, then deletes rows of the given table whose
    ''' TUKI falls in the month range. When gSEL is 0 only the insurer matching gHCD is targeted;
    ''' otherwise every insurer with SEL = 1 in the prefecture is targeted. Returns True only when
    ''' at least one insurer row was found, and the caller treats False as a failed deletion.
    ''' Exceptions are logged and rethrown so the caller's transaction is rolled back.
    ''' </summary>
    Private Function DeleteBettenData(db As OdbcDbIf, gTBL As String, gTCD As Integer, gHCD As Integer, gNendoS As Date, gNendoE As Date, gTukiS As Date, gTukiE As Date, Optional gSEL As Integer = 0) As Boolean
        Dim DR As OdbcDataReader = Nothing
        Dim IsError As Boolean = False
        Dim SQL1 As New System.Text.StringBuilder
        Dim SQL2 As New System.Text.StringBuilder

        SQL1.Append("Select TCD, HCD From 保険者マスタ")
        SQL1.Append(String.Format(" Where TCD = {0}", gTCD))
        ' With gSEL 0 and gHCD 42, the query is restricted to HCD = 42, so at most that insurer's
        ' rows are deleted.
        If gSEL = 0 Then
            SQL1.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            SQL1.Append(" And SEL = 1")
        End If
        SQL1.Append(" Order By HCD")
        SQL1.Append(";")
        Try
            DR = db.ExecuteSql2(SQL1.ToString, -1)

            If DR.HasRows Then
                While DR.Read()
                    SQL2.Append(String.Format("Delete From {0}", gTBL))
                    SQL2.Append(String.Format(" Where TCD = '{0}' And HCD = {1} And ", DR.Item("TCD"), DR.Item("HCD")))
                    SQL2.Append(String.Format(" TUKI Between '{0}' And '{1}'", gTukiS, gTukiE))
                    SQL2.Append(";")
                    ' Each delete runs through the same connection and transaction as the caller,
                    ' so it is undone together with the rest if a later step throws.
                    db.ExecuteSql2(SQL2.ToString, -1).Dispose()
                End While

                IsError = True
            End If
            DR.Dispose()
        Catch ex As Exception
            LogWrite("別添1削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        Finally

        End Try

        Return IsError
    End Function

    ''' <summary>
    ''' Removes the progress rows of kind 'B' for the month range. First it selects the matching
    ''' rows, then it deletes each one by its TUKI, TCD, HCD and DIV key. With g選択 0 the rows for
    ''' gHCD are targeted; with 1, the rows of every insurer flagged SEL = 1 are targeted. Returns
    ''' True when no exception occurs. Exceptions are logged and rethrown.
    ''' </summary>
    Private Function DeleteJyoukyouF(db As OdbcDbIf, gTCD As Integer, gHCD As Integer, gTukiS As Date, gTukiE As Date, Optional g選択 As Integer = 0) As Boolean

        Dim IsRtn As Boolean = False
        Dim SQL As New System.Text.StringBuilder
        Dim DR As OdbcDataReader = Nothing
        Dim sResult As String = String.Empty

        Try

            SQL.Append("Select * From 状況F as t1")
            SQL.Append(String.Format(" Where t1.TUKI Between '{0}' And '{1}' And t1.TCD = {2} And t1.DIV = 'B'", gTukiS, gTukiE, gTCD))
            ' The g選択 value is written into the SQL twice, so the database itself picks between
            ' the single-insurer test and the SEL-flag test.
            SQL.Append(String.Format(" AND (({0} = 0 AND t1.HCD = {1}) OR ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND {0} = 1))", g選択, gHCD))
            SQL.Append(";")
            DR = db.ExecuteSql2(SQL.ToString, -1)

            If DR.HasRows Then
                While DR.Read()
                    SQL.Clear()
                    SQL.Append("Delete From 状況F")
                    SQL.Append(String.Format(" Where TUKI = '{0}' And TCD = {1} And HCD = {2} And Div = '{3}'", DR.Item("TUKI"), DR.Item("TCD"), DR.Item("HCD"), DR.Item("DIV")))
                    SQL.Append(";")
                    db.ExecuteSql5(SQL.ToString, -1)
                End While
            End If

            If String.IsNullOrEmpty(sResult) Then
                IsRtn = True
            Else
                cm.LogWrite(String.Format("{0} {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, sResult))
            End If
        Catch ex As Exception
            LogWrite("別添1削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        Finally
            ' The reader is disposed whether or not the deletes succeed.
            If DR IsNot Nothing Then DR.Dispose()
        End Try

        Return IsRtn

    End Function

    ''' <summary>
    ''' Enables the delete button and paints it red when any form box is ticked. Otherwise the
    ''' button is disabled and grey. With no box ticked, the server-side empty-selection check in
    ''' 削除実行_Click is never reached from the UI.
    ''' </summary>
    Private Sub SetDelButtonStatus()

        Dim prm As Boolean = False
        For Each tbl In DeleteTableInfoTbl
            Dim chk As CheckBox = CType(Me.Page.FindControl(tbl._Id), CheckBox)
            If chk.Checked Then
                prm = True
                Exit For
            End If
        Next

        Dim btm As Button = 削除実行
        If prm Then
            btm.Enabled = True
            btm.ForeColor = Drawing.Color.Red
        Else
            btm.Enabled = False
            btm.ForeColor = Drawing.Color.Gray
        End If


    End Sub

    ''' <summary>
    ''' Writes one log line with the client address, browser, session ID and user, followed by the
    ''' class and method names and the exception's source and message.
    ''' </summary>
    Private Sub LogWrite(ClassName As String, FunctionName As String, ex As Exception)
        Dim Host As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim Bra As String = Request.Browser.Browser + Request.Browser.Version
        Dim Ssid As String = String.Empty
        Dim Us As String = guserid
        Dim Format = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}"

        ' KLKYOでログインしていない場合はguseridが空になるのでSessionから読み込む
        If String.Empty.Equals(Us) Then
            If Session("USERID") IsNot Nothing Then
                Us = Session("USERID")
            End If
        End If

        If Session IsNot Nothing Then
            Ssid = Session.SessionID
        End If

        cm.LogWrite(String.Format(Format, Host, Bra, Ssid, Us, ClassName, FunctionName, ex.Source, ex.Message))
    End Sub

    ''' <summary>
    ''' Same layout as the exception overload, but ends with a free-text message instead of the
    ''' exception details.
    ''' </summary>
    Private Sub LogWrite(ClassName As String, FunctionName As String, Msg As String)
        Dim Host As String = System.Web.HttpContext.Current.Request.UserHostAddress
        Dim Bra As String = Request.Browser.Browser + Request.Browser.Version
        Dim Ssid As String = String.Empty
        Dim Us As String = guserid
        Dim Format = "USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}"

        ' KLKYOでログインしていない場合はguseridが空になるのでSessionから読み込む
        If String.Empty.Equals(Us) Then
            If Session("USERID") IsNot Nothing Then
                Us = Session("USERID")
            End If
        End If

        If Session IsNot Nothing Then
            Ssid = Session.SessionID
        End If

        cm.LogWrite(String.Format(Format, Host, Bra, Ssid, Us, ClassName, FunctionName, Msg))
    End Sub

    ''' <summary>
    ''' Returns 1 when the months entered on the page overlap the lock month recorded for this
    ''' user's insurer, and 0 otherwise. It reads the current text of SYM and EYM, so on postbacks
    ''' it checks what the user typed rather than the session defaults.
    ''' </summary>
    Protected Function SysLock_Get() As Integer

        Dim db As New OdbcDbIf
        Dim DR As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim SYM1_new As String = ""
        Dim SYM1 As String = ""
        Dim EYM1 As String = ""
        SysLock_Get = 0

        ' A start or end month that does not form a valid date leaves its string empty. The lock
        ' test below then returns 0.
        If IsDate(SYM.Text & "/01") Then
            SYM1 = SYM.Text & "/01"
        End If
        If IsDate(EYM.Text & "/01") Then
            EYM1 = EYM.Text & "/01"
        End If

        Try
            db.ConnectKyo("klkyo", "kokuho", "kokuho", -1)

            sql = ""
            sql += " select"
            sql += " KLGET_YM"
            sql += " from KLSYSLOCK"
            sql += " where KLGET = 1"
            sql += "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' The insurer is taken from the logged-in user's KLUSER row, not from gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.
            ' Quotes in the user ID are doubled before being placed in the SQL string.
            sql += "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            sql += ";"

            DR = db.ExecuteSql2(sql, -1)

            If DR.HasRows Then
                DR.Read()
                If Not IsDBNull(DR("KLGET_YM")) Then
                    SYM1_new = DR("KLGET_YM") & "/01"
                Else
                    SYM1_new = ""
                End If
                If Not IsDate(SYM1_new) Or Not IsDate(SYM1) Or Not IsDate(EYM1) Then
                    SysLock_Get = 0
                ElseIf Date.Parse(SYM1_new) >= Date.Parse(SYM1) Or Date.Parse(SYM1_new) >= Date.Parse(EYM1) Then
                    SysLock_Get = 1
                Else
                    SysLock_Get = 0
                End If
            Else
                SysLock_Get = 0
            End If

        Catch ex As Exception
            ' Any failure while reading the lock is treated as locked, so Prs_ボタンCtrl hides the
            ' delete and clear buttons.
            SysLock_Get = 1
        Finally

            If DR IsNot Nothing Then DR.Dispose()
            db.Dispose()
            db.Disconnect()

        End Try
    End Function
End Class
