Imports System.Drawing
Imports System.Web.UI.WebControls

Public Class 別添2削除
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These g-prefixed fields are refilled from the session Param structure at the start of every
    ''' request in Page_Load, because page fields do not survive a postback.
    ''' </summary>
    Dim guserid As String                   'ユーザーid
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer         '都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer           '保険者番号
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer                     'メニュー番号
    Dim gklpara As String = ""
    Dim gken As String = ""                 '権限区分
    Dim ggap As String = ""
    Dim gopt1 As String = ""
    Dim gopt3 As String = ""                '書込み許可フラグ
    Dim gLock As Integer = 0
    Dim gmenu As String                     'メニュー
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gCd1 As Integer
    Dim gCd2 As Integer
    Dim gCd3 As Integer
    Dim gCd4 As Integer
    Dim gCd5 As Integer
    Dim gchkkey As String                   'キーチェック
    Dim gupdchk(8) As String                '更新チェック 

    ''' <summary>
    ''' Shared helper for master lookups (Refer), wareki formatting, processing logs and text logs;
    ''' 削除実行_Click and the 状況有無 handlers create their own local instance instead.
    ''' </summary>
    Dim cm As New ClsCommon                 '共通クラス
    ''' <summary>
    ''' Read from Session("Param") on each load and written back to the session in 複数保険者_Click
    ''' before leaving for the selection page.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = Nothing                '各プロジェクト固有の引き継ぎパラメータ
    ''' <summary>
    ''' Stored into Session("ConditionValueList") when moving to 複数選択.aspx and removed again in
    ''' 終了_Click.
    ''' </summary>
    Dim ConditionValueList As New Hashtable

    '保険者IDの開始、終了値
    Private Const StHcd全 As Integer = 1
    ''' <summary>
    ''' Only the 組 range is read, in Prs_ボタンCtrl: when gken is not "1", checkboxes are enabled only
    ''' for insurer numbers 300 to 887; for example, insurer 150 leaves every checkbox disabled.
    ''' </summary>
    Private Const EdHcd全 As Integer = 887
    Private Const StHcd市 As Integer = 1
    Private Const EdHcd市 As Integer = 299
    Private Const StHcd組 As Integer = 300
    Private Const EdHcd組 As Integer = 887

    ' メモリーテーブル構造体
    Private Structure YousikiCheckBoxInfo
        ''' <summary>
        ''' A parent checkbox and the IDs of its child checkboxes; the IDs are resolved with
        ''' Page.FindControl, so they must match control IDs in the markup.
        ''' </summary>
        Dim _Id As String                                           '   ID()
        Dim _YoshikiName As String                                  '   表示名
        Dim _RelationControlId As List(Of String)                   '   関連コントロールID
        Public Sub New(ByVal Id As String, ByVal YoshikiName As String, ByVal RelationConditionId As List(Of String))
            _Id = Id
            _YoshikiName = YoshikiName
            _RelationControlId = RelationConditionId
        End Sub
    End Structure

    ' MEMO:Updateの対象となるテーブル情報を管理する
    Private Structure ControlTargetTableInfo
        ''' <summary>
        ''' Maps a checkbox ID to the table names deleted when that checkbox is ticked; 削除実行_Click
        ''' finds an entry by _Id with List.Find.
        ''' </summary>
        Dim _Id As String                                           '   ID()
        Dim _YoshikiName As String                                  '   表示名()
        Dim _Kbn As Integer                                         '   ユニーク区分(0:ユニークトランザクション、1:ボタンからの別処理呼び、2:チェックボックス)
        Dim _TableNames As List(Of String)                          '   UPDATEを行うテーブル名
        Public Sub New(ByVal Id As String, ByVal YoshikiName As String, ByVal Kbn As Integer, ByVal TableNames As List(Of String))
            _Id = Id
            _YoshikiName = YoshikiName
            _Kbn = Kbn
            _TableNames = TableNames
        End Sub
    End Structure

    ''' <summary>
    ''' Snapshot of one checkbox's ticked state, saved before redirecting to the selection page and
    ''' restored when this page is opened again.
    ''' </summary>
    Private Structure CheckBoxStatusInfo
        Dim _Id As String
        Dim _Text As String
        Dim _Checked As Boolean
        Public Sub New(ByVal Id As String, ByVal Text As String, ByVal Checked As Boolean)
            _Id = Id
            _Text = Text
            _Checked = Checked
        End Sub
    End Structure

    ''' <summary>
    ''' Both lists are built once and cached in the session, so later requests reuse the session
    ''' copies instead of rebuilding them.
    ''' </summary>
    Private YoshikiCheckBoxInfoList As New List(Of YousikiCheckBoxInfo)
    Private DeleteTableInfoTbl As New List(Of ControlTargetTableInfo)

    Private CheckBoxStatusTbl As New List(Of CheckBoxStatusInfo)

    'メニュー
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Response.Redirect(url) ends the current request, so the code below runs only when Param
        ' exists.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If

        'パラメータの展開 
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

        ' 新規処理の場合
        If Session("DeleteTableInfoTbl") Is Nothing Then
            ' Built only when the session has no copy, so each .Text value is captured from the
            ' controls on that first request; 終了_Click removes the key so the next visit rebuilds
            ' it.
            DeleteTableInfoTbl.Clear()
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_B2DEL_H", CHK_B2DEL_H.Text, 3, New List(Of String) From {"HENKT02"}))        ' 追加
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_B2DEL_J", CHK_B2DEL_J.Text, 3, New List(Of String) From {"JISKT02"}))        ' 追加
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_B22DEL_H", CHK_B22DEL_H.Text, 3, New List(Of String) From {"HENKT22", "HENKT222", "HENKT223", "HENKT224", "HENKT225"}))        ' 追加
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_B22DEL_J", CHK_B22DEL_J.Text, 3, New List(Of String) From {"JISKT22", "JISKT222", "JISKT223", "JISKT224", "JISKT225"}))        ' 追加
            ' The parent IDs are listed here with a single empty table name, so SaveCheckBoxStatus
            ' saves the parents too; the delete loop looks up tables only by child IDs, never by
            ' these two.
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_JISB2", CHK_JISB2.Text, 3, New List(Of String) From {""}))        ' 追加
            DeleteTableInfoTbl.Add(New ControlTargetTableInfo("CHK_JISB22", CHK_JISB22.Text, 3, New List(Of String) From {""}))        ' 追加
            Session("DeleteTableInfoTbl") = DeleteTableInfoTbl
        Else
            DeleteTableInfoTbl = Session("DeleteTableInfoTbl")
        End If

        ' Parent-to-children mapping: CHK_JISB2 controls the B2 pair and CHK_JISB22 the B22 pair,
        ' which drives enabling, the selection check and the delete loop.
        If Session("YoshikiCheckBoxInfoList") Is Nothing Then
            YoshikiCheckBoxInfoList.Clear()
            YoshikiCheckBoxInfoList.Add(New YousikiCheckBoxInfo("CHK_JISB2", CHK_JISB2.Text, New List(Of String) From {"CHK_B2DEL_H", "CHK_B2DEL_J"}))                                         ' 追加
            YoshikiCheckBoxInfoList.Add(New YousikiCheckBoxInfo("CHK_JISB22", CHK_JISB22.Text, New List(Of String) From {"CHK_B22DEL_H", "CHK_B22DEL_J"}))                                     ' 追加
            Session("YoshikiCheckBoxInfoList") = YoshikiCheckBoxInfoList
        Else
            YoshikiCheckBoxInfoList = Session("YoshikiCheckBoxInfoList")
        End If

        ' Set on every request because Log_Put calls read USERID.Value.
        USERID.Value = guserid

        ' First display only; on postbacks, ViewState keeps the values set here.
        If Not IsPostBack Then

            bodyid.Style("background-color") = "#F0F8F1"

            SYSTEM1.Value = cm.Refer("運用環境", "SYSTEM", "", "")
            MENU.Value = gmenu
            TCD_INI.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Two-digit zero padding: prefecture 1 is shown as "01"; ToUpper does not change
            ' digits.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            ' HCD_INI keeps the starting insurer number; the delete and 状況有無 handlers refuse to
            ' run when it is empty.
            HCD_INI.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            HNM_INI.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            ' Three-digit zero padding: insurer 5 is shown as "005".
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = HNM_INI.Value
            ' TUKIS and TUKIE both hold the same month value and are passed to Log_Put by the
            ' delete handler.
            TUKIS.Value = gﾈﾝｹﾞﾂ
            TUKIE.Value = gﾈﾝｹﾞﾂ
            NENDOS.Value = gﾈﾝﾄﾞ
            NENDOE.Value = gﾈﾝﾄﾞ
            ' Start and end years default to the same year, so the initial range covers a single
            ' year.
            SYY.Text = gﾈﾝﾄﾞ.ToString("yyyy")           '作成年度を設定
            EYY.Text = gﾈﾝﾄﾞ.ToString("yyyy")           '作成年度を設定
            ' The Date is compared with a string literal; when it is 2019/01/01, five months are
            ' added before formatting, so GetWareki receives "20190601" instead of "20190101".
            If gﾈﾝﾄﾞ = "2019/01/01" Then
                年度.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度"
            Else
                年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"
            End If

            SYY.Attributes.Add("onfocus", "this.select();")      '対象年度開始
            EYY.Attributes.Add("onfocus", "this.select();")      '対象年度終了

            ' AutoPostBack makes TextChanged fire NendoSandE_TextChanged, which rebuilds the
            ' confirm message with the new years.
            SYY.AutoPostBack = True
            EYY.AutoPostBack = True

            SYY.Focus()

            複保.Visible = False
            複数保険者.Visible = False

            ' LoadCheckBoxStatus must run before the Checked tests below and before Prs_ボタンCtrl,
            ' because those read the restored states.
            If gken = "1" Then
                複保.Visible = True
                複保.AutoPostBack = True
                複数保険者.Visible = True
                LoadCheckBoxStatus()
            End If

            ' 複保 can only be ticked here through LoadCheckBoxStatus, after returning from the
            ' selection page.
            If 複保.Checked = True Then
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If

            ' Prs_ボタンCtrl leaves every child checkbox disabled, so the two blocks below re-enable
            ' the children of a parent that was restored as checked.
            Prs_ボタンCtrl()

            If CHK_JISB2.Checked = True Then
                CHK_B2DEL_H.Enabled = True
                CHK_B2DEL_J.Enabled = True
                CHK_B2DEL_H.ForeColor = Color.Black
                CHK_B2DEL_J.ForeColor = Color.Black
            End If

            If CHK_JISB22.Checked = True Then
                CHK_B22DEL_H.Enabled = True
                CHK_B22DEL_J.Enabled = True
                CHK_B22DEL_H.ForeColor = Color.Black
                CHK_B22DEL_J.ForeColor = Color.Black
            End If

            ' Builds the confirm scripts with the current SYY and EYY text.
            MakeConfirmMessage()

        End If

        ' On every postback the three buttons are shown and then hidden again when the write flag
        ' gopt3 is "1" or "2" and SysLock_Get reports a lock for the entered years.
        If IsPostBack Then
            削除実行.Visible = True
            状況有無H.Visible = True
            状況有無J.Visible = True
            If gopt3 = "1" Or gopt3 = "2" Then
                If SysLock_Get() = 1 Then
                    削除実行.Visible = False
                    状況有無H.Visible = False
                    状況有無J.Visible = False
                End If
            End If
        End If
    End Sub

    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click

        ' This local instance hides the page field cm within this handler.
        Dim cm As New ClsCommon                 '共通クラス

        '開始結果年度の未入力チェック
        If SYY.Text = "" Then                    '開始結果年度が未入力 
            MSG_STR.Value = "開始年度が未入力です。"
            MSG_KBN.Value = "1"
            SYY.Focus()
            Exit Sub
        End If

        '終了結果年度の未入力チェック
        If EYY.Text = "" Then                    '終了結果年度が未入力 
            MSG_STR.Value = "終了年度が未入力です。"
            MSG_KBN.Value = "1"
            EYY.Focus()
            Exit Sub
        End If

        ' The year is checked by appending "/01/01": "2020" passes and "20x0" fails.
        If IsDate(SYY.Text & "/01/01") = False Then     '誤った日付は入力できない 
            MSG_STR.Value = "開始年度に誤りがあります。"
            MSG_KBN.Value = "1"
            SYY.Focus()
            Exit Sub
        End If

        If IsDate(EYY.Text & "/01/01") = False Then     '誤った日付は入力できない 
            MSG_STR.Value = "終了年度に誤りがあります。"
            MSG_KBN.Value = "1"
            EYY.Focus()
            Exit Sub
        End If

        ' Compared as text, which orders correctly for four-digit years: 2021 to 2020 is rejected;
        ' "999/01/01" also sorts after "2020/01/01" and is rejected.
        If SYY.Text & "/01/01" > EYY.Text & "/01/01" Then
            MSG_STR.Value = "処理年度の範囲に誤りがあります。"
            MSG_KBN.Value = "1"
            SYY.Focus()
            Exit Sub
        End If

        '対象年度の受け渡し
        NENDOS.Value = SYY.Text & "/01/01"
        NENDOE.Value = EYY.Text & "/01/01"

        'チェックボックスが何もチェックされていないか確認する
        Dim IsNoneSelect As Boolean = True
        For Each ConditionInfo As YousikiCheckBoxInfo In YoshikiCheckBoxInfoList
            If CType(Me.Page.FindControl(ConditionInfo._Id), CheckBox).Checked = True Then
                For Each TargetInfo As ControlTargetTableInfo In DeleteTableInfoTbl
                    If CType(Me.Page.FindControl(TargetInfo._Id), CheckBox).Checked = True Then
                        IsNoneSelect = False
                        Exit For
                    End If
                Next
                If IsNoneSelect = False Then Exit For
            End If
        Next
        If IsNoneSelect Then
            MSG_STR.Value = "削除を行う様式、データを選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        ' Without a starting insurer number the delete is refused before any connection is opened.
        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        Dim db As New OdbcDbIf
        Dim blnConnect As Boolean = False
        Dim blnDataFault As Boolean = False                 'データ取得エラーフラグ

        Dim gCom As New GanClass
        ' 1 makes DeleteBetten2Data and DeleteJyoukyouF act on every insurer of the prefecture
        ' with SEL = 1 in 保険者マスタ; 0 limits them to the single insurer number.
        Dim gMenu_div As Integer = If(複保.Checked, 1, 0)   '状況Fテーブルの登録データの区分フィールド ※複保:1 通常:0
        Dim strErraMeg As String = String.Empty             '状況F更新のエラーメッセージ

        Try
            ' Connection 開く
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            blnConnect = True
            ' Every table delete below runs inside this one transaction; Log_Put receives the same
            ' db.
            db.BeginTransaction()

            ' 様式別データの削除
            For Each ConditionInfo As YousikiCheckBoxInfo In YoshikiCheckBoxInfoList
                If CType(Me.Page.FindControl(ConditionInfo._Id), CheckBox).Checked = True Then
                    For Each RelationControlId As String In ConditionInfo._RelationControlId
                        If CType(Me.Page.FindControl(RelationControlId), CheckBox).Checked = True Then
                            For Each TableName As String In DeleteTableInfoTbl.Find(Function(Info) Info._Id.Equals(RelationControlId))._TableNames
                                ' DeleteBetten2Data returns False when no insurer row matched;
                                ' blnDataFault is never reset afterwards, so one False stops later
                                ' logs and the commit.
                                If DeleteBetten2Data(db, TableName, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Date.Parse(NENDOS.Value), Date.Parse(NENDOE.Value), gMenu_div) = False Then
                                    blnDataFault = True
                                End If
                            Next
                            ' Writes a processing log per checked child, named after the parent's
                            ' display text.
                            If blnDataFault = False Then
                                cm.Log_Put(db, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "別添２", String.Format("別添２データ削除（{0}）", ConditionInfo._YoshikiName), "") '処理ログの書き込み
                            End If
                        End If
                    Next
                End If
            Next

            ' Committed only when every table delete reported matching insurers; otherwise nothing
            ' is committed and the failure message is shown.
            If blnDataFault = False Then
                db.CommitTransaction()

                ' 状況Ｆテーブル更新
                DeleteJyoukyouF(db, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Date.Parse(NENDOS.Value), Date.Parse(NENDOE.Value), "K", gMenu_div)
                If String.IsNullOrEmpty(strErraMeg) Then
                    DeleteJyoukyouF(db, gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, Date.Parse(NENDOS.Value), Date.Parse(NENDOE.Value), "S", gMenu_div)
                End If

                If String.IsNullOrEmpty(strErraMeg) Then
                    MSG_STR.Value = "別添２データ削除処理が終了しました。"
                    MSG_KBN.Value = "1"
                Else
                    cm.LogWrite(String.Format("{0} {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, strErraMeg))
                    MSG_STR.Value = String.Format("別添２データ削除は終了しましたが、状況Ｆテーブル更新が{0}行えませんでした。", vbCrLf)
                    MSG_KBN.Value = "1"
                End If

            Else
                MSG_STR.Value = "別添２データの削除が行えませんでした。"
                MSG_KBN.Value = "1"
            End If

            ' 終了
        Catch ex As Exception
            ' DeleteBetten2Data, DeleteJyoukyouF and Exist log and rethrow, so their errors arrive
            ' here and undo the uncommitted deletes.
            db.RollbackTransaction()
            LogWrite("別添2削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            MSG_STR.Value = "別添２データ削除処理 " & ex.Message
            MSG_KBN.Value = "1"

        Finally

            ' Disconnect runs whether the deletes succeeded or threw.
            If blnConnect Then
                db.Disconnect()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Prs_ボタンCtrl first resets enabling from the authority and insurer range, so only parents it
    ''' enabled get checked.
    ''' </summary>
    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click
        Prs_ボタンCtrl()
        For Each ConditionInfo As YousikiCheckBoxInfo In YoshikiCheckBoxInfoList
            If CType(Me.Page.FindControl(ConditionInfo._Id), CheckBox).Enabled = True Then
                CType(Me.Page.FindControl(ConditionInfo._Id), CheckBox).Checked = True
            End If
            ' Children are enabled and checked whatever the parent's enabled state;
            ' SetDelButtonStatus then enables the delete only if a checked parent has a checked
            ' child.
            For Each RelationID As String In ConditionInfo._RelationControlId
                With CType(Me.Page.FindControl(RelationID), CheckBox)
                    .Enabled = True
                    .ForeColor = Color.Black
                    .AutoPostBack = True
                    .Checked = True
                End With
            Next
        Next
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Clears every parent and child and disables the children, which also disables the delete
    ''' button via SetDelButtonStatus.
    ''' </summary>
    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click
        For Each ConditionInfo As YousikiCheckBoxInfo In YoshikiCheckBoxInfoList
            CType(Me.Page.FindControl(ConditionInfo._Id), CheckBox).Checked = False
            For Each RelationID As String In ConditionInfo._RelationControlId
                With CType(Me.Page.FindControl(RelationID), CheckBox)
                    .Enabled = False
                    .ForeColor = Color.Gray
                    .AutoPostBack = False
                    .Checked = False
                End With
            Next
        Next
        SetDelButtonStatus()
    End Sub

    Protected Sub 複数保険者_Click(sender As Object, e As EventArgs) Handles 複数保険者.Click
        ' Saves the checkbox states first, so Page_Load can restore them through
        ' LoadCheckBoxStatus on return.
        SaveCheckBoxStatus()
        Session("ConditionValueList") = ConditionValueList
        ' gmenu is set to this page's file name in the Param stored back to the session; Page_Load
        ' copies pm.gmenu into MENU.
        pm.gmenu = "別添2削除.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        Response.Redirect("複数選択.aspx")
    End Sub

    ''' <summary>
    ''' Deletes 状況F rows with DIV 'K' for the page's single insurer number over the NENDOS to NENDOE
    ''' range, without a transaction; 複保 does not widen it.
    ''' </summary>
    Protected Sub 状況有無H_Click(sender As Object, e As EventArgs) Handles 状況有無H.Click
        Dim cm As New ClsCommon
        Dim db As New OdbcDbIf
        Dim strSql As String = ""

        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        Try

            '   Connection 開く
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)

            strSql = ""
            strSql = strSql & " DELETE FROM 状況F as tb1"
            strSql = strSql & "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            strSql = strSql & "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            strSql = strSql & "    AND tb1.div = 'K'"
            ' Single quotes are doubled so the stored date text stays inside the SQL string
            ' literal.
            strSql = strSql & "    AND tb1.nendo BETWEEN '" & Replace(NENDOS.Value, "'", "''") & "'"
            strSql = strSql & "                      AND '" & Replace(NENDOE.Value, "'", "''") & "'"
            db.ExecuteSql5(strSql, -1)
            cm.Log_Put(db, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "別添２", "削除処理（一括）変更進行状況", "")
            MSG_STR.Value = "進行状況をクリアしました。"
            MSG_KBN.Value = "1"

        Catch ex As Exception
            MSG_STR.Value = "進行状況のクリア " & ex.Message
            MSG_KBN.Value = "1"
        Finally
            ' Dispose and Disconnect run even when Connect or the delete fails.
            db.Dispose()
            db.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' Same as 状況有無H_Click but for DIV 'S' rows, logged as the 実績 progress clear.
    ''' </summary>
    Protected Sub 状況有無J_Click(sender As Object, e As EventArgs) Handles 状況有無J.Click
        Dim cm As New ClsCommon
        Dim db As New OdbcDbIf
        Dim strSql As String = ""

        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        Try

            '   Connection 開く
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)

            strSql = ""
            strSql = strSql & " DELETE FROM 状況F as tb1"
            strSql = strSql & "  WHERE tb1.tcd = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            strSql = strSql & "    AND tb1.hcd = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            strSql = strSql & "    AND tb1.div = 'S'"
            strSql = strSql & "    AND tb1.nendo BETWEEN '" & Replace(NENDOS.Value, "'", "''") & "'"
            strSql = strSql & "                      AND '" & Replace(NENDOE.Value, "'", "''") & "'"
            db.ExecuteSql5(strSql, -1)
            cm.Log_Put(db, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "別添２", "削除処理（一括）実績進行状況", "")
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
        ' Removing these keys makes the next visit to this page rebuild the lists and start
        ' without restored checkbox states.
        Session.Remove("DeleteTableInfoTbl")
        Session.Remove("YoshikiCheckBoxInfoList")
        Session.Remove("CheckBoxStatus")
        Session.Remove("ConditionValueList")

        Response.Redirect("補助MENU.aspx")
    End Sub

    '   選択、チェック変化時処理
    Private Sub SEL_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHK_B2DEL_H.CheckedChanged, CHK_B2DEL_J.CheckedChanged, CHK_B22DEL_H.CheckedChanged, CHK_B22DEL_J.CheckedChanged, CHK_JISB2.CheckedChanged, CHK_JISB22.CheckedChanged

        ' Only a parent checkbox changes its children; a child change only re-evaluates the delete
        ' button.
        Dim wsender As CheckBox = CType(sender, CheckBox)          ' Check box

        Dim stEnable As Boolean = False                             ' Enable に設定する値
        Dim stAutoPostBack As Boolean = False                       ' AutoPostBack に設定する値
        Dim stColor As Color                                        ' Font Color に設定する値
        Dim blnUnCheck As Boolean = False                           ' チェックをFalse にする場合

        If wsender.ID.Equals("CHK_JISB2") = True Or wsender.ID.Equals("CHK_JISB22") = True Then
            If wsender.Checked = True Then
                stEnable = True
                stAutoPostBack = True
                stColor = Color.Black
            Else
                stEnable = False
                stAutoPostBack = False
                stColor = Color.Gray
                ' Unchecking a parent forces its children to this value, False.
                blnUnCheck = False
            End If

            ' The sender is always a parent here, so Find returns its entry from
            ' YoshikiCheckBoxInfoList.
            For Each pControlId As String In YoshikiCheckBoxInfoList.Find(Function(Info) Info._Id.Equals(wsender.ID))._RelationControlId
                With CType(Me.Page.FindControl(pControlId), CheckBox)
                    .Enabled = stEnable
                    .ForeColor = stColor
                    .AutoPostBack = stAutoPostBack
                    ' Checking a parent leaves the children's ticks as they were; only unchecking
                    ' clears them.
                    If wsender.Checked = False Then .Checked = blnUnCheck
                End With
            Next

        End If

        SetDelButtonStatus()

    End Sub


    '対象年度変更時処理（共通）
    Private Sub NendoSandE_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SYY.TextChanged, EYY.TextChanged
        ' Keeps the confirm text in step with the year fields typed since the last postback.
        MakeConfirmMessage()
    End Sub

    Private Sub MakeConfirmMessage()
        ' In Visual Basic, "\r\n" is plain text; it becomes a line break only when the browser
        ' reads it inside the JavaScript string.
        Dim strMsg As String = "別添２データの削除を行います。\r\nよろしいですか？"
        削除実行.OnClientClick = String.Format("return confirm('{0}年度～{1}年度の{2}');", SYY.Text, EYY.Text, strMsg)
        状況有無H.OnClientClick = "return confirm('変更申請の進行状況をクリアします。よろしいですか？')"
        状況有無J.OnClientClick = "return confirm('実績報告の進行状況をクリアします。よろしいですか？')"
    End Sub

    'ボタンコントロール
    Private Sub Prs_ボタンCtrl()

        ' Everything is disabled first; Prs_ボタンCtrlOn then enables parents only, never children.
        Prs_ボタンCtrlOff()

        If gken = "1" Then
            Prs_ボタンCtrlOn()
        Else
            ' Users without authority "1" get the checkboxes only for insurer numbers 300 to 887.
            If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd組 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd組 Then
                Prs_ボタンCtrlOn()
            End If
        End If

        ' IIf returns Object, so the colour result is cast back to Color.
        If gken = "1" Then
            複数保険者.Enabled = IIf(複保.Checked, True, False)
            複数保険者.ForeColor = CType(IIf(複保.Checked, Color.Green, Color.Gray), Color)
        End If

        削除実行.Visible = True
        ' Same lock rule as in Page_Load: with gopt3 "1" or "2", a lock for the entered years
        ' hides the delete button.
        If gopt3 = "1" Or gopt3 = "2" Then
            If SysLock_Get() = 1 Then
                削除実行.Visible = False
            End If
        End If

        ' Enables the delete button only if the states left by the steps above include a checked
        ' parent with a checked child.
        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' Parents become clickable with AutoPostBack so SEL_CheckedChanged can enable their children;
    ''' children stay disabled until then.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOn()
        For Each ConditionInfo As YousikiCheckBoxInfo In YoshikiCheckBoxInfoList
            With CType(Me.Page.FindControl(ConditionInfo._Id), CheckBox)
                .Enabled = True
                .ForeColor = Color.Black
                .AutoPostBack = True
            End With
            For Each RelationID As String In ConditionInfo._RelationControlId
                With CType(Me.Page.FindControl(RelationID), CheckBox)
                    .Enabled = False
                    .ForeColor = Color.Gray
                    .AutoPostBack = False
                End With
            Next
        Next
    End Sub

    ''' <summary>
    ''' Greys every parent and child; AutoPostBack is left as it was.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOff()
        For Each ConditionInfo As YousikiCheckBoxInfo In YoshikiCheckBoxInfoList
            With CType(Me.Page.FindControl(ConditionInfo._Id), CheckBox)
                .Enabled = False
                .ForeColor = Color.Gray
            End With
            For Each RelationID As String In ConditionInfo._RelationControlId
                With CType(Me.Page.FindControl(RelationID), CheckBox)
                    .Enabled = False
                    .ForeColor = Color.Gray
                End With
            Next
        Next
    End Sub

    '   複数保険者指定チェック動作
    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged

        ' Ticking clears the insurer code shown on screen; unticking shows the page's own insurer
        ' again.
        If 複保.Checked = True Then
            複数保険者.Enabled = True
            複数保険者.ForeColor = Color.Green
            HCD.Text = ""
            HNM.Text = "複数保険者処理"
        Else
            複数保険者.Enabled = False
            複数保険者.ForeColor = Color.Gray
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            ' HCD.Text is the zero-padded text, for example "005", placed as a numeric literal in
            ' the lookup condition.
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & HCD.Text, "")
        End If
    End Sub

    '各テーブルの削除
    Private Function DeleteBetten2Data(db As OdbcDbIf, gTBL As String, gTCD As Integer, gHCD As Integer, gNendoS As Date, gNendoE As Date, Optional gSEL As Integer = 0) As Boolean

        ' First lists the target insurers from 保険者マスタ, then deletes the gTBL rows of each one over
        ' the NENDO range; it returns True when that list had rows and False when it was empty.
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim blnErr As Boolean = False

        Dim strSql As String
        Dim sb1 As New System.Text.StringBuilder
        Dim sb2 As New System.Text.StringBuilder

        '変更する保険者の情報を取得
        sb1.Append("Select TCD, HCD From 保険者マスタ")

        sb1.Append(String.Format(" Where TCD = {0}", gTCD))

        ' gSEL 0 selects the one insurer gHCD; any other value selects every insurer in the
        ' prefecture with SEL = 1.
        If gSEL = 0 Then
            sb1.Append(String.Format(" And HCD = {0}", gHCD))
        Else
            sb1.Append(" And SEL = 1")

        End If
        sb1.Append(" Order By HCD")
        sb1.Append(";")
        strSql = sb1.ToString

        Try

            ' The delete statements below run on the same db while this reader is still being
            ' read.
            dr = db.ExecuteSql2(strSql, -1)
            If dr.HasRows Then
                While dr.Read
                    sb2.Clear()
                    sb2.Append(String.Format("Delete From {0}", gTBL))
                    ' The TCD value is written as a quoted literal and HCD unquoted; the dates use
                    ' the default Date to string conversion.
                    sb2.Append(String.Format(" Where TCD = '{0}' And HCD = {1} And", dr("TCD"), dr("HCD"), gNendoS, gNendoE))
                    sb2.Append(String.Format(" NENDO Between '{0}' And '{1}'", gNendoS, gNendoE))
                    sb2.Append(";")
                    ' The reader returned for a delete statement is disposed at once, because only
                    ' the statement's execution matters.
                    db.ExecuteSql2(sb2.ToString, -1).Dispose()
                End While
                ' Set once the insurer list had rows, even when a delete affected no rows.
                blnErr = True
            End If

        Catch ex As Exception
            ' Logged here and rethrown so 削除実行_Click can roll back.
            LogWrite("別添2削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try

        Return blnErr
    End Function

    ' 状況Fテーブル削除
    Private Function DeleteJyoukyouF(db As OdbcDbIf, gTCD As Integer, gHCD As Integer, gNendoS As Date, gNendoE As Date, gDivKbn As String, Optional g選択 As Integer = 0) As Boolean

        ' Deletes 状況F rows only when none of the listed HENKT or JISKT tables still hold rows for
        ' gHCD in the range; returns True only when 状況F rows were found and deleted.
        Dim sb As New System.Text.StringBuilder
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strErrMsg As String = String.Empty
        Dim strExistDataTbl As String = String.Empty

        ' Stays False when remaining data stops the delete or when no 状況F row matches.
        DeleteJyoukyouF = False

        Try
            ' 処理対象のデータが存在しているか
            If gDivKbn.Equals("K") Then
                ' Exist with pKbn 2 returns False when rows exist, so each table that still has
                ' data is added to strExistDataTbl.
                If Exist(db, 2, gHCD, "HENKT02", "HCD", String.Format("NENDO Between '{0}' And '{1}' And TCD = {2}", gNendoS, gNendoE, gTCD)) = False Then
                    strExistDataTbl = "HENKT02 "
                End If
                If Exist(db, 2, gHCD, "HENKT22", "HCD", String.Format("NENDO Between '{0}' And '{1}' And TCD = {2}", gNendoS, gNendoE, gTCD)) = False Then
                    strExistDataTbl = strExistDataTbl & "HENKT22 "
                End If
                If Exist(db, 2, gHCD, "HENKT222", "HCD", String.Format("NENDO Between '{0}' And '{1}' And TCD = {2}", gNendoS, gNendoE, gTCD)) = False Then
                    strExistDataTbl = strExistDataTbl & "HENKT222 "
                End If
                If Exist(db, 2, gHCD, "HENKT223", "HCD", String.Format("NENDO Between '{0}' And '{1}' And TCD = {2}", gNendoS, gNendoE, gTCD)) = False Then
                    strExistDataTbl = strExistDataTbl & "HENKT223 "
                End If
                If Exist(db, 2, gHCD, "HENKT224", "HCD", String.Format("NENDO Between '{0}' And '{1}' And TCD = {2}", gNendoS, gNendoE, gTCD)) = False Then
                    strExistDataTbl = strExistDataTbl & "HENKT224 "
                End If

            ElseIf gDivKbn.Equals("S") Then
                If Exist(db, 2, gHCD, "JISKT02", "HCD", String.Format("NENDO Between '{0}' And '{1}' And TCD = {2}", gNendoS, gNendoE, gTCD)) = False Then
                    strExistDataTbl = "JISKT02 "
                End If
                If Exist(db, 2, gHCD, "JISKT22", "HCD", String.Format("NENDO Between '{0}' And '{1}' And TCD = {2}", gNendoS, gNendoE, gTCD)) = False Then
                    strExistDataTbl = strExistDataTbl & "JISKT22 "
                End If
                If Exist(db, 2, gHCD, "JISKT222", "HCD", String.Format("NENDO Between '{0}' And '{1}' And TCD = {2}", gNendoS, gNendoE, gTCD)) = False Then
                    strExistDataTbl = strExistDataTbl & "JISKT222 "
                End If
                If Exist(db, 2, gHCD, "JISKT223", "HCD", String.Format("NENDO Between '{0}' And '{1}' And TCD = {2}", gNendoS, gNendoE, gTCD)) = False Then
                    strExistDataTbl = strExistDataTbl & "JISKT223 "
                End If
                If Exist(db, 2, gHCD, "JISKT224", "HCD", String.Format("NENDO Between '{0}' And '{1}' And TCD = {2}", gNendoS, gNendoE, gTCD)) = False Then
                    strExistDataTbl = strExistDataTbl & "JISKT224 "
                End If
            End If

            ' Any table name collected means data remains, so the reason is logged and the
            ' function exits with False.
            If String.IsNullOrEmpty(strExistDataTbl) = False Then
                cm.LogWrite(String.Format("{0} {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, String.Format("変更申請、または実績報告データが存在するため、状況Fテーブルデータの削除を行いませんでした。 (年度:{0}年～{1}年 都道府県番号:{2} 保険者番号:{3} データ有りテーブル:{4})", gNendoS.ToString("yyyy"), gNendoE.ToString("yyyy"), gTCD, gHCD, strExistDataTbl)))
                Exit Function
            End If

            ' データの条件検索、削除
            sb.Append("Select * From 状況F as t1")
            ' gDivKbn picks the kind of 状況F rows: "K" or "S".
            sb.Append(String.Format(" Where t1.NENDO Between '{0}' And '{1}' And t1.TCD = {2} And t1.DIV = '{3}'", gNendoS, gNendoE, gTCD, gDivKbn))
            ' With g選択 0 only rows for gHCD match; with 1, rows for any insurer whose SEL is 1
            ' match. For example, HCD 301 with SEL 1 matches and HCD 302 with SEL 0 does not.
            sb.Append(String.Format(" AND (({0} = 0 AND t1.HCD = {1}) OR ((SELECT SEL FROM 保険者マスタ WHERE TCD=t1.TCD AND HCD=t1.HCD)=1 AND {0} = 1))", g選択, gHCD))
            sb.Append(";")
            dr = db.ExecuteSql2(sb.ToString, -1)
            ' Each matching row is deleted individually by its NENDO, TCD, HCD and DIV values.
            If dr.HasRows Then
                While dr.Read
                    sb.Clear()
                    sb.Append("Delete From 状況F")
                    sb.Append(String.Format(" Where NENDO = '{0}' And TCD = {1} And HCD = {2} And Div = '{3}'", dr("NENDO"), dr("TCD"), dr("HCD"), dr("DIV")))
                    sb.Append(";")
                    db.ExecuteSql5(sb.ToString, -1)
                End While
            Else
                ' No matching 状況F row is recorded as an error message and logged below.
                strErrMsg = String.Format("状況Ｆテーブルに該当レコードがありませんでした。 (年度:{0}年～{1}年 都道府県コード:{2})", gNendoS.ToString("yyyy"), gNendoE.ToString("yyyy"), gTCD)
            End If

            If String.IsNullOrEmpty(strErrMsg) Then
                DeleteJyoukyouF = True
            Else
                cm.LogWrite(String.Format("{0} {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, strErrMsg))
            End If
        Catch ex As Exception
            LogWrite("別添2削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        Finally
            If dr IsNot Nothing Then dr.Dispose()
        End Try

    End Function


#Region "Session管理"
    ' 複数選択時にチェックボックスの状態を保存する
    Private Sub SaveCheckBoxStatus()
        ' Saves all six checkboxes listed in DeleteTableInfoTbl, parents included, plus 複保 when it
        ' is shown.
        CheckBoxStatusTbl.Clear()
        For Each Info As ControlTargetTableInfo In DeleteTableInfoTbl
            With CType(Page.FindControl(Info._Id), CheckBox)
                CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(.ID, .Text, .Checked))
            End With
        Next

        If gken = "1" Then
            CheckBoxStatusTbl.Add(New CheckBoxStatusInfo(複保.ID, 複保.Text, 複保.Checked))
        End If

        ' The list stays in the session until 終了_Click removes it, so it is restored on every
        ' first display until then.
        Session("CheckBoxStatus") = CheckBoxStatusTbl
    End Sub

    ' 複数選択からの復帰時にチェックボックスの状態を再設定する
    Private Sub LoadCheckBoxStatus()
        ' Only the Checked values are restored; enabling and colours are set afterwards in
        ' Page_Load.
        If Not Session("CheckBoxStatus") Is Nothing Then
            CheckBoxStatusTbl.Clear()
            CheckBoxStatusTbl = Session("CheckBoxStatus")
            For Each ChkInfo As CheckBoxStatusInfo In CheckBoxStatusTbl
                CType(Page.FindControl(ChkInfo._Id), CheckBox).Checked = (ChkInfo._Checked)
            Next
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds "SELECT item FROM table Where item = data", plus " AND cond" when a condition is
    ''' given; pKbn 1 returns whether rows exist, and any other value returns whether none exist.
    ''' </summary>
    Public Function Exist(ByVal db As OdbcDbIf, ByVal pKbn As Integer, ByVal pData As Decimal, ByVal pTable As String, ByVal pItem As String, Optional ByVal pCond As String = "") As Boolean

        '実行結果 (update 対象のデータがあるとき true   pKbn = 1)
        '        (insert 対象のデータがあるとき false  pKbn = 2)

        Dim blnRet As Boolean = False
        Dim Sql As String = ""

        ' pData is concatenated unquoted, so the item must be compared as a number.
        Sql = "SELECT " & pItem & " FROM " & pTable & " Where " & pItem & " = " & pData
        If pCond <> "" Then
            Sql = Sql & " AND " & pCond
        End If
        Sql = Sql & ";"

        Try

            Dim dr As System.Data.Odbc.OdbcDataReader = db.ExecuteSql2(Sql, -1)
            If dr.HasRows Then
                ' Example: pKbn 2 with a matching row in HENKT02 returns False, which
                ' DeleteJyoukyouF reads as data still present.
                If pKbn = 1 Then
                    blnRet = True
                Else
                    blnRet = False
                End If
            Else
                If pKbn = 1 Then
                    blnRet = False
                Else
                    blnRet = True
                End If
            End If

            dr.Dispose()

        Catch ex As Exception
            LogWrite("別添2削除", System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
            Throw ex
        End Try

        Exist = blnRet

    End Function

    ''' <summary>
    ''' The delete button turns red and enabled only when some parent and one of its own children
    ''' are both checked; CHK_JISB2 with only CHK_B22DEL_H ticked leaves it disabled.
    ''' </summary>
    Private Sub SetDelButtonStatus()
        Dim BtnEnable As Boolean = False
        For Each ConditionInfo As YousikiCheckBoxInfo In YoshikiCheckBoxInfoList
            If CType(Me.Page.FindControl(ConditionInfo._Id), CheckBox).Checked = True Then
                For Each RelationId As String In ConditionInfo._RelationControlId
                    If CType(Me.Page.FindControl(RelationId), CheckBox).Checked = True Then
                        BtnEnable = True
                        Exit For
                    End If
                Next
            End If
            If BtnEnable = True Then Exit For
        Next

        ' The colour follows the state, red when enabled and grey when disabled.
        With 削除実行
            If BtnEnable Then
                .Enabled = True
                .ForeColor = Color.Red
            Else
                .Enabled = False
                .ForeColor = Color.Gray
            End If
        End With
    End Sub

    'エラーログ書き込み処理
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal ex As Exception)

        ' Each line records the client address, browser, session ID and user together with the
        ' exception source and message.
        Dim ip As String = System.Web.HttpContext.Current.Request.UserHostAddress       'IPアドレス
        Dim bw As String = Request.Browser.Browser & Request.Browser.Version            'ブラウザ（種類、バージョン）
        Dim ss As String = String.Empty                                                 'セッションid
        Dim usr As String = guserid                                                     'ユーザーid

        ' Falls back to Session("USERID") only when guserid is an empty string.
        If String.Empty.Equals(usr) AndAlso Not Session("USERID") Is Nothing Then
            usr = Session("USERID")
        End If

        If Not Session Is Nothing Then ss = Session.SessionID

        cm.LogWrite(String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}: {7}", ip, bw, ss, usr, ClassName, FunctionName, ex.Source, ex.Message))

    End Sub

    '処理ログ書き込み処理
    Private Sub LogWrite(ByVal ClassName As String, ByVal FunctionName As String, ByVal Msg As String)

        ' Same fields as the exception overload, but a free message replaces the exception source
        ' and message.
        Dim ip As String = System.Web.HttpContext.Current.Request.UserHostAddress       'IPアドレス
        Dim bw As String = Request.Browser.Browser & Request.Browser.Version            'ブラウザ（種類、バージョン）
        Dim ss As String = String.Empty                                                 'セッションid
        Dim usr As String = guserid

        If String.Empty.Equals(usr) AndAlso Not Session("USERID") Is Nothing Then
            usr = Session("USERID")
        End If

        If Not Session Is Nothing Then ss = Session.SessionID

        cm.LogWrite(String.Format("USERIP={0} BROWSER={1} SSID={2} USER={3} {4}_{5}  {6}", ip, bw, ss, usr, ClassName, FunctionName, Msg))

    End Sub

    ''' <summary>
    ''' Returns 1 when KLSYSLOCK has a KLJIS = 1 row for this prefecture and the user's HCD whose
    ''' KLJIS_YM year falls on or after the start or end year; otherwise 0.
    ''' </summary>
    Protected Function SysLock_Get() As Integer
        Dim db As New OdbcDbIf
        Dim dr As System.Data.Odbc.OdbcDataReader = Nothing
        Dim strSql As String = ""
        Dim strKLJIS_YM As String = ""
        Dim strNendoS As String = ""
        Dim strNendoE As String = ""
        SysLock_Get = 0
        ' An invalid year leaves its string empty, which makes the result 0 below.
        If IsDate(SYY.Text & "/01/01") = True Then     '誤った日付は入力できない 
            strNendoS = SYY.Text & "/01/01"
        End If
        If IsDate(EYY.Text & "/01/01") = True Then     '誤った日付は入力できない 
            strNendoE = EYY.Text & "/01/01"
        End If

        Try
            db.ConnectKyo("klkyo", "kokuho", "YOUR_DB_PASSWORD", -1)
            strSql = ""
            strSql = strSql & " select"
            strSql = strSql & " KLJIS_YM"
            strSql = strSql & " from KLSYSLOCK"
            strSql = strSql & " where KLJIS = 1"
            strSql = strSql & "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' The user's insurer comes from KLUSER by ID, with quotes doubled, not from
            ' gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.
            strSql = strSql & "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            strSql = strSql & ";"
            dr = db.ExecuteSql2(strSql, -1)
            If dr.HasRows = True Then
                dr.Read()
                ' Only the first row is read; KLJIS_YM gets "/01/01" appended, so a stored 2021
                ' becomes 2021/01/01.
                If IsDBNull(dr("KLJIS_YM")) = False Then
                    strKLJIS_YM = dr("KLJIS_YM") & "/01/01"
                Else
                    strKLJIS_YM = ""
                End If
                ' A null lock value or an invalid year counts as unlocked.
                If IsDate(strKLJIS_YM) = False Or IsDate(strNendoS) = False Or IsDate(strNendoE) = False Then
                    SysLock_Get = 0
                Else
                    ' Example: lock year 2020 with years 2020 to 2022 gives 2020/01/01 >=
                    ' 2020/01/01, so the result is 1.
                    If Date.Parse(strKLJIS_YM) >= Date.Parse(strNendoS) Or Date.Parse(strKLJIS_YM) >= Date.Parse(strNendoE) Then
                        SysLock_Get = 1
                    Else
                        SysLock_Get = 0
                    End If
                End If
            Else
                SysLock_Get = 0
            End If

        Catch ex As Exception
            ' Any error is treated as locked, so callers hide the buttons.
            SysLock_Get = 1
        Finally
            ' The reader, disposal and disconnect are handled here whether the query succeeded or
            ' not.
            If dr IsNot Nothing Then dr.Dispose()
            db.Dispose()
            db.Disconnect()
        End Try
    End Function
End Class
