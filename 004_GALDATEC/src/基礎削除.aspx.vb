Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.Odbc

''' <summary>
''' Web page that deletes monthly base-data rows for the selected forms over a month range, either
''' for the session's insurer or for every insurer whose master row has SEL = 1. It can also clear
''' the progress-state rows for that range. The checkbox selection survives a round trip to
''' 複数選択.aspx through Session("基礎削除").
''' </summary>
Public Class 基礎削除
    Inherits System.Web.UI.Page

    '業務共通
    Dim gklpara As String = ""
    ''' <summary>
    ''' Every field from here to gskbn3 that Page_Load assigns is copied from the session
    ''' Param_Struct at the start of each request, so a value changed in a handler lasts only for
    ''' that request.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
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
    Dim gupdchk() As String = New String(8) {}    '2009 04/22

    ''' <summary>
    ''' Shared helper used for single-value master lookups (Refer) and for the era-year text
    ''' (GetWareki) shown in the header.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced by Session("Param") in Page_Load. It is changed and written back to the session
    ''' only in 複数保険者_Click.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    '保険者毎の削除フラグ制御用
    Private Structure DelF
        ''' <summary>
        ''' 1 when the 複保 checkbox was checked at save time, otherwise 0.
        ''' </summary>
        Dim 複保F As Integer
        ''' <summary>
        ''' Indexed 1 to 様式数, one slot per CHK_Yxx checkbox, holding 1 for checked. Slot 0 is never
        ''' used, and Hensu_Set grows the array so its upper bound is 様式数.
        ''' </summary>
        Dim 削除F() As Integer
    End Structure
    ''' <summary>
    ''' Written to Session("基礎削除") by Hensu_Set, read back by Gamen_Set, and dropped by 終了_Click.
    ''' </summary>
    Private df As DelF = New DelF

    '保険者種類別文字定数定義
    Const StHcd全 = 1
    ''' <summary>
    ''' Prs_ボタンCtrl compares gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ against these bounds. A code from 1 to 887 enables
    ''' CHK_Y01-05 and CHK_Y11-20; a code from 1 to 299 also enables CHK_Y06-10 and CHK_Y21-30.
    ''' Example: code 150 gets all 30 boxes, code 500 gets 15, and code 900 gets none unless gken is
    ''' "1".
    ''' </summary>
    Const EdHcd全 = 887
    Const StHcd市 = 1
    Const EdHcd市 = 299
    Const StHcd組 = 300
    Const EdHcd組 = 887
    '様式数定数
    Const 様式数 = 30

    ''' <summary>
    ''' Loads the session context on every request. On the first request it fills the header and
    ''' restores any saved selection. On every request it reapplies the button and checkbox rules,
    ''' because the lock test depends on the current month range.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Response.Redirect(url) ends the current response, so the copies below run only when a
        ' Param is present in the session.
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

        ' These hidden fields are refreshed from the session on every request. DEL実行, KS削 and
        ' 状況有無_Click build their WHERE clauses from TCD_INI and HCD_INI, not from the HCD text
        ' box, which is blanked in multiple-insurer mode.
        TCD_INI.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        HCD_INI.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        USERID.Value = guserid

        ' View state keeps these control values on postbacks, so they are set only on the first
        ' request.
        If Not IsPostBack Then
            bodyid.Style("background-color") = "#F0F8F1"    'Mintcolor
            '運用環境
            SYSTEM1.Value = cm.Refer("運用環境", "SYSTEM", "", "")

            'メニュー
            MENU.Value = gmenu

            ' Two-digit zero padding, e.g. prefecture 5 is shown as "05".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")
            ' HNM_INI keeps the single insurer's name even after HNM is replaced by the
            ' multiple-insurer label. 状況有無_Click writes HNM_INI to the log.
            HNM_INI.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")

            ' Three-digit zero padding, e.g. insurer 7 is shown as "007".
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = HNM_INI.Value

            複数保険者.Enabled = False
            複数保険者.ForeColor = Drawing.Color.Gray
            ' The multiple-insurer checkbox and its selection button appear only when gken is "1".
            ' The same flag makes Prs_ボタンCtrl enable all 30 form checkboxes.
            If gken = "1" Then
                複保.Visible = True
                複数保険者.Visible = True
            Else
                複保.Visible = False
                複数保険者.Visible = False
            End If


            'チェックボックス制御
            Gamen_Set()
            ' TUKIS and TUKIE start at the session month. They are overwritten with the validated
            ' range before any delete or clear statement reads them.
            TUKIS.Value = gﾈﾝｹﾞﾂ   '2019
            TUKIE.Value = gﾈﾝｹﾞﾂ   '2019
            ' The start and end boxes use yyyy/MM text, which the handlers and SysLock_Get
            ' validate by appending "/01", e.g. "2019/04" becomes "2019/04/01".
            SYM.Text = gﾈﾝｹﾞﾂ.ToString("yyyy/MM")
            EYM.Text = gﾈﾝｹﾞﾂ.ToString("yyyy/MM")
            年月.Text = cm.GetWareki(gﾈﾝｹﾞﾂ.ToString("yyyyMMdd")) & "年" & gﾈﾝｹﾞﾂ.ToString("M月")
            年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"

            'OnFocus
            SYM.Attributes.Add("onfocus", "this.select();")
            ' Selecting the whole text on focus lets the user type a new month over the old one.
            EYM.Attributes.Add("onfocus", "this.select();")
            ' SYM gets focus first because it is the first field checked by both action buttons.
            SYM.Focus()

            '確認ダイアログ
            削除実行.OnClientClick = "return confirm('事業月報基礎データの削除を行います。よろしいですか？')"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"
        End If

        'ボタン制御
        Prs_ボタンCtrl()

    End Sub

    '========================================================================================
    ' Prs_変数セット
    '========================================================================================
    Private Function Hensu_Set() As Boolean
        ' Copies the current 複保 and form checkbox states into df and stores it in the session, so
        ' Gamen_Set can restore them after the redirect to 複数選択.aspx.
        Dim T_i As Integer

        df.複保F = IIf(複保.Checked, 1, 0)  '複数保険者

        For T_i = 1 To 様式数
            ' ReDim Preserve grows the array by one slot each pass while keeping earlier flags.
            ' After the loop it has indexes 0 to 30.
            ReDim Preserve df.削除F(T_i)
            ' Checkboxes are found by building the names CHK_Y01 to CHK_Y30, so every one of those
            ' IDs must exist on the page for the cast and the Checked read to work.
            df.削除F(T_i) = IIf(CType(Page.FindControl("CHK_Y" & T_i.ToString("00")), CheckBox).Checked, 1, 0)
        Next

        Session("基礎削除") = df

        Return True

    End Function

    '========================================================================================
    ' Gamen_Set
    '========================================================================================
    Private Function Gamen_Set() As Boolean
        ' Restores the checkbox and multiple-insurer state that Hensu_Set saved. Page_Load calls
        ' it after setting the defaults so a restored state overrides them. It does nothing when
        ' no selection is stored.
        Dim T_i As Integer

        If Not Session("基礎削除") Is Nothing Then
            df = CType(Session("基礎削除"), DelF)

            ' Only turns options on; a saved 0 leaves the first-load defaults (unchecked,
            ' disabled, gray) in place.
            If df.複保F = 1 Then
                複保.Checked = True 'チェック
                複数保険者.Enabled = True
                複数保険者.ForeColor = Drawing.Color.Green
                ' Same display change as checking 複保 by hand: the insurer code is blanked and the
                ' name shows the multiple-insurer label.
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If

            For T_i = 1 To 様式数
                ' Relies on 削除F holding indexes up to 様式数, which Hensu_Set guarantees for anything
                ' stored in the session.
                If df.削除F(T_i) = 1 Then
                    CType(Page.FindControl("CHK_Y" & T_i.ToString("00")), CheckBox).Checked = True
                End If
            Next

        End If

        Return True

    End Function

    '========================================================================================
    ' Prs_ボタンCtrl
    '========================================================================================
    Private Sub Prs_ボタンCtrlOn()
        ' Enables all 30 form checkboxes in black. Prs_ボタンCtrlOff below does the reverse in gray.
        Dim WRK As String
        Dim T_i As Integer

        For T_i = 1 To 様式数
            WRK = T_i.ToString("00")
            CType(Page.FindControl("CHK_Y" & WRK), CheckBox).Enabled = True
            CType(Page.FindControl("CHK_Y" & WRK), CheckBox).ForeColor = Drawing.Color.Black
        Next
    End Sub

    Private Sub Prs_ボタンCtrlOff()
        Dim WRK As String
        Dim T_i As Integer

        For T_i = 1 To 様式数
            WRK = T_i.ToString("00")
            CType(Page.FindControl("CHK_Y" & WRK), CheckBox).Enabled = False
            CType(Page.FindControl("CHK_Y" & WRK), CheckBox).ForeColor = Drawing.Color.Gray
        Next
    End Sub

    ''' <summary>
    ''' First disables every form checkbox, then re-enables only those allowed for the insurer code,
    ''' so a box outside both ranges stays gray. It then sets the action buttons' visibility from
    ''' the lock test and finally the delete button's enabled state from the current checks.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()

        ' When gken is "1", every form checkbox is enabled regardless of insurer code.
        If gken = "1" Then
            Prs_ボタンCtrlOn()
        Else
            Prs_ボタンCtrlOff()

            '基本事業報告表
            If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd全 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd全 Then
                CHK_Y01.Enabled = True
                CHK_Y01.ForeColor = Drawing.Color.Black
                CHK_Y02.Enabled = True
                CHK_Y02.ForeColor = Drawing.Color.Black
                CHK_Y03.Enabled = True
                CHK_Y03.ForeColor = Drawing.Color.Black
                CHK_Y04.Enabled = True
                CHK_Y04.ForeColor = Drawing.Color.Black
                CHK_Y05.Enabled = True
                CHK_Y05.ForeColor = Drawing.Color.Black

                CHK_Y11.Enabled = True
                CHK_Y11.ForeColor = Drawing.Color.Black
                CHK_Y12.Enabled = True
                CHK_Y12.ForeColor = Drawing.Color.Black
                CHK_Y13.Enabled = True
                CHK_Y13.ForeColor = Drawing.Color.Black
                CHK_Y14.Enabled = True
                CHK_Y14.ForeColor = Drawing.Color.Black
                CHK_Y15.Enabled = True
                CHK_Y15.ForeColor = Drawing.Color.Black
                CHK_Y16.Enabled = True
                CHK_Y16.ForeColor = Drawing.Color.Black
                CHK_Y17.Enabled = True
                CHK_Y17.ForeColor = Drawing.Color.Black
                CHK_Y18.Enabled = True
                CHK_Y18.ForeColor = Drawing.Color.Black
                CHK_Y19.Enabled = True
                CHK_Y19.ForeColor = Drawing.Color.Black
                CHK_Y20.Enabled = True
                CHK_Y20.ForeColor = Drawing.Color.Black

            End If
            ' Codes 1 to 299 additionally enable CHK_Y06-10 and CHK_Y21-30. A code of, for
            ' example, 400 passes only the first range.
            If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd全 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd市 Then
                '治療事業報告表（入院外）
                CHK_Y06.Enabled = True
                CHK_Y06.ForeColor = Drawing.Color.Black
                CHK_Y07.Enabled = True
                CHK_Y07.ForeColor = Drawing.Color.Black
                CHK_Y08.Enabled = True
                CHK_Y08.ForeColor = Drawing.Color.Black
                CHK_Y09.Enabled = True
                CHK_Y09.ForeColor = Drawing.Color.Black
                CHK_Y10.Enabled = True
                CHK_Y10.ForeColor = Drawing.Color.Black

                CHK_Y21.Enabled = True
                CHK_Y21.ForeColor = Drawing.Color.Black
                CHK_Y22.Enabled = True
                CHK_Y22.ForeColor = Drawing.Color.Black
                CHK_Y23.Enabled = True
                CHK_Y23.ForeColor = Drawing.Color.Black
                CHK_Y24.Enabled = True
                CHK_Y24.ForeColor = Drawing.Color.Black
                CHK_Y25.Enabled = True
                CHK_Y25.ForeColor = Drawing.Color.Black
                CHK_Y26.Enabled = True
                CHK_Y26.ForeColor = Drawing.Color.Black
                CHK_Y27.Enabled = True
                CHK_Y27.ForeColor = Drawing.Color.Black
                CHK_Y28.Enabled = True
                CHK_Y28.ForeColor = Drawing.Color.Black
                CHK_Y29.Enabled = True
                CHK_Y29.ForeColor = Drawing.Color.Black
                CHK_Y30.Enabled = True
                CHK_Y30.ForeColor = Drawing.Color.Black

            End If
        End If

        '2009 04/22
        削除実行.Visible = True
        状況有無.Visible = True
        ' Both buttons are made visible first, so a hidden state carried in view state from an
        ' earlier request is reset. Only when gopt3 is "1" or "2" does a lock result of 1 hide
        ' them again.
        If gopt3 = "1" Or gopt3 = "2" Then
            ' SysLock_Get returns 1 when the locked month overlaps the range currently typed in
            ' SYM and EYM, or when the lookup fails.
            If SysLock_Get() = 1 Then
                削除実行.Visible = False
                状況有無.Visible = False
            End If
        End If

        ' チェックボックスの状態に応じて削除実行ボタンの活性状態を設定
        SetDelButtonStatus()

    End Sub

    '========================================================================================
    ' チェックボックス
    '========================================================================================
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_Y01.CheckedChanged, CHK_Y02.CheckedChanged,
        CHK_Y03.CheckedChanged, CHK_Y04.CheckedChanged, CHK_Y05.CheckedChanged, CHK_Y06.CheckedChanged,
        CHK_Y07.CheckedChanged, CHK_Y08.CheckedChanged, CHK_Y09.CheckedChanged, CHK_Y10.CheckedChanged,
        CHK_Y11.CheckedChanged, CHK_Y12.CheckedChanged, CHK_Y13.CheckedChanged, CHK_Y14.CheckedChanged,
        CHK_Y15.CheckedChanged, CHK_Y16.CheckedChanged, CHK_Y17.CheckedChanged, CHK_Y18.CheckedChanged,
        CHK_Y19.CheckedChanged, CHK_Y20.CheckedChanged, CHK_Y21.CheckedChanged, CHK_Y22.CheckedChanged,
        CHK_Y23.CheckedChanged, CHK_Y24.CheckedChanged, CHK_Y25.CheckedChanged, CHK_Y26.CheckedChanged,
        CHK_Y27.CheckedChanged, CHK_Y28.CheckedChanged, CHK_Y29.CheckedChanged, CHK_Y30.CheckedChanged

        ' チェックボックスの状態変更時に削除実行ボタンの活性状態を設定
        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' Scans CHK_Y01 to CHK_Y30 by name and stops at the first checked box. It shows the delete
    ''' button in red when one is found and disables it in gray otherwise. Every handler that
    ''' changes checks calls it last so the button matches the boxes.
    ''' </summary>
    Private Sub SetDelButtonStatus()
        ' 削除実行は、少なくとも１つのチェックボックスが選択されている場合に活性化
        Dim hasChecked As Boolean = False
        For i As Integer = 1 To 様式数
            If CType(Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox).Checked Then
                hasChecked = True
                Exit For
            End If
        Next
        If hasChecked Then
            ' チェックボックスが1つ以上選択されている場合
            削除実行.Enabled = True
            削除実行.ForeColor = Drawing.Color.Red
        Else
            ' すべて未選択の場合
            削除実行.Enabled = False
            削除実行.ForeColor = Drawing.Color.Gray
        End If
    End Sub

    '========================================================================================
    ' 複保
    '========================================================================================
    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged

        '複数保険者削除フラグは、チェックボックスチェックだけでは確定しない
        If 複保.Checked Then
            複数保険者.Enabled = True
            複数保険者.ForeColor = Drawing.Color.Green
            ' Checking only changes the display and unlocks the selection button. Which insurers
            ' are affected depends on the SEL column of the insurer master, and the delete reads
            ' 複保.Checked directly when it runs.
            HCD.Text = ""
            HNM.Text = "複数保険者処理"
        Else
            複数保険者.Enabled = False
            複数保険者.ForeColor = Drawing.Color.Gray
            ' Unchecking restores the session insurer's padded code and looks its name up again in
            ' the master.
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & HCD.Text, "")
        End If

    End Sub

    '========================================================================================
    ' 削除実行
    '========================================================================================
    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click

        Dim css As New ClsCommon

        '開始年月のチェック
        If SYM.Text = "" Then
            MSG_STR.Value = "開始年月が未入力です。"
            MSG_KBN.Value = "1"
            SYM.Focus()
            Exit Sub
        End If

        '終了年月のチェック
        If EYM.Text = "" Then
            MSG_STR.Value = "終了年月が未入力です。"
            MSG_KBN.Value = "1"
            EYM.Focus()
            Exit Sub
        End If

        ' Appending "/01" turns a year-month into a full date for IsDate. For example, "2019/13"
        ' gives "2019/13/01", which fails.
        If IsDate(SYM.Text & "/01") = False Then
            MSG_STR.Value = "開始年月に誤りがあります。"
            MSG_KBN.Value = "1"
            SYM.Focus()
            Exit Sub
        End If

        If IsDate(EYM.Text & "/01") = False Then
            MSG_STR.Value = "終了年月に誤りがあります。"
            MSG_KBN.Value = "1"
            EYM.Focus()
            Exit Sub
        End If

        ' Both ends are compared as first-of-month dates, so equal months pass and delete a single
        ' month. "2020/03" to "2020/01" is rejected.
        If CDate(SYM.Text & "/01") > CDate(EYM.Text & "/01") Then
            MSG_STR.Value = "処理年月の範囲に誤りがあります。"
            MSG_KBN.Value = "1"
            SYM.Focus()
            Exit Sub
        End If

        ' The validated range goes into the hidden fields that DEL実行 and KS削 read when they build
        ' their SQL.
        TUKIS.Value = SYM.Text & "/01"  '2019 開始年月
        TUKIE.Value = EYM.Text & "/01"  '2019 終了年月

        'チェックOFF
        If CHK_Y01.Checked = False And CHK_Y02.Checked = False And
            CHK_Y03.Checked = False And CHK_Y04.Checked = False And
            CHK_Y05.Checked = False And CHK_Y06.Checked = False And
            CHK_Y07.Checked = False And CHK_Y08.Checked = False And
            CHK_Y09.Checked = False And CHK_Y10.Checked = False And CHK_Y11.Checked = False And
            CHK_Y12.Checked = False And CHK_Y13.Checked = False And
            CHK_Y14.Checked = False And CHK_Y15.Checked = False And
            CHK_Y16.Checked = False And CHK_Y17.Checked = False And
            CHK_Y18.Checked = False And CHK_Y19.Checked = False And
            CHK_Y20.Checked = False And CHK_Y21.Checked = False And
            CHK_Y22.Checked = False And CHK_Y23.Checked = False And
            CHK_Y24.Checked = False And CHK_Y25.Checked = False And
            CHK_Y26.Checked = False And CHK_Y27.Checked = False And
            CHK_Y28.Checked = False And CHK_Y29.Checked = False And
            CHK_Y30.Checked = False Then
            ' The server repeats the at-least-one-form rule, even though SetDelButtonStatus
            ' already disables the button when nothing is checked.
            MSG_STR.Value = "削除を行う様式を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub

        End If

        ' HCD_INI supplies the insurer key for single-insurer deletes, so an empty value stops the
        ' run.
        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        Dim OdbcDbIf As New OdbcDbIf
        Dim gj As New GanClass
        Dim div As Integer
        Dim gFUK As Integer
        ' 0 deletes only the session insurer's rows; 1 deletes rows of every insurer whose master
        ' row has SEL = 1.
        gFUK = CInt(IIf(複保.Checked, 1, 0))
        Try

            OdbcDbIf.Connect("kokuho", "kokuho", "<db-password>", -1)

            ' All deletes and the state reset share this transaction. An exception from any DEL実行
            ' or KS削 call jumps to Catch and rolls everything back, so a selection is never partly
            ' deleted.
            OdbcDbIf.BeginTransaction()

            ' Each form checkbox maps to a group of tables plus a div value. CHK_Y01-05 map to
            ' KISOC01-03 with div 1 to 5 in order.
            If CHK_Y01.Checked = True Then
                div = 1
                DEL実行(OdbcDbIf, "KISOC01", div, gFUK)
                DEL実行(OdbcDbIf, "KISOC02", div, gFUK)
                DEL実行(OdbcDbIf, "KISOC03", div, gFUK)
            End If
            If CHK_Y02.Checked = True Then
                div = 2
                DEL実行(OdbcDbIf, "KISOC01", div, gFUK)
                DEL実行(OdbcDbIf, "KISOC02", div, gFUK)
                DEL実行(OdbcDbIf, "KISOC03", div, gFUK)
            End If
            If CHK_Y03.Checked = True Then
                div = 3
                DEL実行(OdbcDbIf, "KISOC01", div, gFUK)
                DEL実行(OdbcDbIf, "KISOC02", div, gFUK)
                DEL実行(OdbcDbIf, "KISOC03", div, gFUK)
            End If
            If CHK_Y04.Checked = True Then
                div = 4
                DEL実行(OdbcDbIf, "KISOC01", div, gFUK)
                DEL実行(OdbcDbIf, "KISOC02", div, gFUK)
                DEL実行(OdbcDbIf, "KISOC03", div, gFUK)
            End If
            If CHK_Y05.Checked = True Then
                div = 5
                DEL実行(OdbcDbIf, "KISOC01", div, gFUK)
                DEL実行(OdbcDbIf, "KISOC02", div, gFUK)
                DEL実行(OdbcDbIf, "KISOC03", div, gFUK)
            End If
            ' CHK_Y06-08 use KISOF01-03 with div 1 to 3, while CHK_Y09 and CHK_Y10 use KISOF04-06
            ' with div 5 and 8.
            If CHK_Y06.Checked = True Then
                div = 1
                DEL実行(OdbcDbIf, "KISOF01", div, gFUK)
                DEL実行(OdbcDbIf, "KISOF02", div, gFUK)
                DEL実行(OdbcDbIf, "KISOF03", div, gFUK)
            End If
            If CHK_Y07.Checked = True Then
                div = 2
                DEL実行(OdbcDbIf, "KISOF01", div, gFUK)
                DEL実行(OdbcDbIf, "KISOF02", div, gFUK)
                DEL実行(OdbcDbIf, "KISOF03", div, gFUK)
            End If
            If CHK_Y08.Checked = True Then
                div = 3
                DEL実行(OdbcDbIf, "KISOF01", div, gFUK)
                DEL実行(OdbcDbIf, "KISOF02", div, gFUK)
                DEL実行(OdbcDbIf, "KISOF03", div, gFUK)
            End If
            If CHK_Y09.Checked = True Then
                div = 5
                DEL実行(OdbcDbIf, "KISOF04", div, gFUK)
                DEL実行(OdbcDbIf, "KISOF05", div, gFUK)
                DEL実行(OdbcDbIf, "KISOF06", div, gFUK)
            End If
            If CHK_Y10.Checked = True Then
                div = 8
                DEL実行(OdbcDbIf, "KISOF04", div, gFUK)
                DEL実行(OdbcDbIf, "KISOF05", div, gFUK)
                DEL実行(OdbcDbIf, "KISOF06", div, gFUK)
            End If
            ' CHK_Y11-14 delete div 1 to 4 from CHOC41-48, and CHK_Y15-18 delete div 1 to 4 from
            ' CHOC49-57.
            If CHK_Y11.Checked = True Then
                div = 1
                DEL実行(OdbcDbIf, "CHOC41", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC42", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC43", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC44", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC45", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC46", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC47", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC48", div, gFUK)
            End If
            If CHK_Y12.Checked = True Then
                div = 2
                DEL実行(OdbcDbIf, "CHOC41", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC42", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC43", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC44", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC45", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC46", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC47", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC48", div, gFUK)
            End If
            If CHK_Y13.Checked = True Then
                div = 3
                DEL実行(OdbcDbIf, "CHOC41", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC42", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC43", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC44", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC45", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC46", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC47", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC48", div, gFUK)
            End If
            If CHK_Y14.Checked = True Then
                div = 4
                DEL実行(OdbcDbIf, "CHOC41", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC42", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC43", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC44", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC45", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC46", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC47", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC48", div, gFUK)
            End If
            If CHK_Y15.Checked = True Then
                div = 1
                DEL実行(OdbcDbIf, "CHOC49", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC50", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC51", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC52", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC53", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC54", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC55", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC56", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC57", div, gFUK)
            End If
            If CHK_Y16.Checked = True Then
                div = 2
                DEL実行(OdbcDbIf, "CHOC49", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC50", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC51", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC52", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC53", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC54", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC55", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC56", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC57", div, gFUK)
            End If
            If CHK_Y17.Checked = True Then
                div = 3
                DEL実行(OdbcDbIf, "CHOC49", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC50", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC51", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC52", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC53", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC54", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC55", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC56", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC57", div, gFUK)
            End If
            If CHK_Y18.Checked = True Then
                div = 4
                DEL実行(OdbcDbIf, "CHOC49", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC50", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC51", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC52", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC53", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC54", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC55", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC56", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC57", div, gFUK)
            End If
            ' CHK_Y19 and CHK_Y20 both use div 5, against CHOC41-48 and CHOC49-57 respectively.
            If CHK_Y19.Checked = True Then
                div = 5
                DEL実行(OdbcDbIf, "CHOC41", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC42", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC43", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC44", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC45", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC46", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC47", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC48", div, gFUK)
            End If
            If CHK_Y20.Checked = True Then
                div = 5
                DEL実行(OdbcDbIf, "CHOC49", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC50", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC51", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC52", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC53", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC54", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC55", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC56", div, gFUK)
                DEL実行(OdbcDbIf, "CHOC57", div, gFUK)
            End If

            ' CHK_Y21-25 delete from CHOF61-68 with div 1, 2, 3, 5 and 8. CHK_Y26-30 use the same
            ' div sequence against CHOF69-77.
            If CHK_Y21.Checked = True Then
                div = 1
                DEL実行(OdbcDbIf, "CHOF61", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF62", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF63", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF64", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF65", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF66", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF67", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF68", div, gFUK)
            End If
            If CHK_Y22.Checked = True Then
                div = 2
                DEL実行(OdbcDbIf, "CHOF61", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF62", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF63", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF64", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF65", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF66", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF67", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF68", div, gFUK)
            End If
            If CHK_Y23.Checked = True Then
                div = 3
                DEL実行(OdbcDbIf, "CHOF61", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF62", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF63", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF64", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF65", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF66", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF67", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF68", div, gFUK)
            End If
            If CHK_Y24.Checked = True Then
                div = 5
                DEL実行(OdbcDbIf, "CHOF61", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF62", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF63", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF64", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF65", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF66", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF67", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF68", div, gFUK)
            End If
            If CHK_Y25.Checked = True Then  '2014/07 給付なしも削除
                div = 8
                DEL実行(OdbcDbIf, "CHOF61", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF62", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF63", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF64", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF65", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF66", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF67", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF68", div, gFUK)
            End If
            If CHK_Y26.Checked = True Then
                div = 1
                DEL実行(OdbcDbIf, "CHOF69", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF70", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF71", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF72", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF73", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF74", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF75", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF76", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF77", div, gFUK)
            End If
            If CHK_Y27.Checked = True Then
                div = 2
                DEL実行(OdbcDbIf, "CHOF69", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF70", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF71", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF72", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF73", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF74", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF75", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF76", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF77", div, gFUK)
            End If
            If CHK_Y28.Checked = True Then
                div = 3
                DEL実行(OdbcDbIf, "CHOF69", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF70", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF71", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF72", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF73", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF74", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF75", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF76", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF77", div, gFUK)
            End If
            If CHK_Y29.Checked = True Then
                div = 5
                DEL実行(OdbcDbIf, "CHOF69", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF70", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF71", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF72", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF73", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF74", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF75", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF76", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF77", div, gFUK)
            End If
            If CHK_Y30.Checked = True Then
                div = 8
                DEL実行(OdbcDbIf, "CHOF69", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF70", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF71", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF72", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF73", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF74", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF75", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF76", div, gFUK)
                DEL実行(OdbcDbIf, "CHOF77", div, gFUK)
            End If

            '2019/06
            KS削(OdbcDbIf, gFUK)

            'コミット
            OdbcDbIf.CommitTransaction()

            ' Reached only when every statement succeeded and the commit went through.
            MSG_STR.Value = "削除処理 終了しました。"
            MSG_KBN.Value = "1"

        Catch ex As Exception
            ' The message carries the "Log_Put " prefix that DEL実行 and KS削 add when they rethrow.
            MSG_STR.Value = "削除処理 " & ex.Message
            MSG_KBN.Value = "1"

            'ロールバック
            OdbcDbIf.RollbackTransaction()

        Finally
            ' Runs on both success and failure, so the connection is closed after either a commit
            ' or a rollback.
            OdbcDbIf.Disconnect()
            OdbcDbIf.Dispose()
        End Try

    End Sub

    '========================================================================================
    Private Function DEL実行(pdb As OdbcDbIf, gTABLE As String, pDIV As Integer, gFUK As Integer) As Boolean

        ' Starts as False and becomes True only after the statement runs. A failure is rethrown
        ' rather than returned, so callers see either True or an exception.
        DEL実行 = False

        Dim Sql As String = ""

        ' The alias tb1 lets the subquery below match master rows against the row being deleted.
        ' Example with single insurer 7, prefecture 13, div 2: delete from KISOC01 as tb1 where
        ' tb1.tuki between '<start>' and '<end>' and tb1.tcd =13 and tb1.div =2 and tb1.hcd = 7;
        Sql = "delete from " & gTABLE & " as tb1"
        ' The parsed dates are turned back into text by the default conversion of the current
        ' culture. 状況有無_Click instead formats them explicitly as yyyy/MM/dd.
        Sql = Sql & " where tb1.tuki between '" & Date.Parse(TUKIS.Value) & "' and '" & Date.Parse(TUKIE.Value) & "'" '2019 処理月
        ' Integer.Parse throws on a non-numeric value. That exception reaches the caller's Catch
        ' and rolls back the transaction.
        Sql = Sql & " and tb1.tcd =" & Integer.Parse(TCD_INI.Value)
        Sql = Sql & " and tb1.div =" & pDIV

        If gFUK = 0 Then
            Sql = Sql & " and tb1.hcd = " & Integer.Parse(HCD_INI.Value)
        Else
            ' A row is deleted only when the master row for the same TCD and HCD has SEL = 1. A
            ' row with no master match gives NULL, the comparison is not true, and the row is
            ' kept.
            Sql = Sql & " and (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
        End If
        Sql = Sql & ";"

        Try
            pdb.ExecuteSql(Sql, -1)
            DEL実行 = True
        Catch ex As Exception
            ' Wraps the error with a text prefix and keeps the original as the inner exception, so
            ' 削除実行_Click can show the message and roll back.
            Throw New Exception("Log_Put " & ex.Message, ex)
        Finally
        End Try

    End Function

    '========================================================================================
    Private Function KS削(pdb As OdbcDbIf, gFUK As Integer) As Boolean

        ' Same pattern as DEL実行, but it updates rows instead of deleting them. It returns True or
        ' throws.
        KS削 = False

        Dim Sql As String = ""

        'クリアに変更 DELETE FROM 基礎有無表 AS tb1 
        Sql = " update 状況F as tb1"
        ' Both flags are zeroed, and the state rows themselves stay in place.
        Sql = Sql & " set 更新F = 0"     '2019/07/10 有無表更新状況Ｆ から 状況Ｆ更新Ｆ変更
        Sql = Sql & "    ,完了F = 0"
        Sql = Sql & " where tb1.tuki between '" & Date.Parse(TUKIS.Value) & "' and '" & Date.Parse(TUKIE.Value) & "'" '2019 処理月
        Sql = Sql & " and tb1.tcd =" & Integer.Parse(TCD_INI.Value)
        ' Unlike the numeric div in DEL実行, the state table's div is compared as the text 'C', the
        ' same kind that 状況有無_Click clears.
        Sql = Sql & " and tb1.div = 'C'"

        If gFUK = 0 Then
            Sql = Sql & " and tb1.hcd = " & Integer.Parse(HCD_INI.Value)
        Else
            Sql = Sql & " and (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
        End If
        Sql = Sql & ";"

        Try
            pdb.ExecuteSql(Sql, -1)
            KS削 = True
        Catch ex As Exception
            Throw New Exception("Log_Put " & ex.Message, ex)
        Finally
        End Try

    End Function

    '========================================================================================
    ' 全選択
    '========================================================================================
    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click

        ' Reapplies the enable rules first, so only boxes allowed for this insurer and mode are
        ' checked. Disabled boxes stay as they are.
        Prs_ボタンCtrl()

        For T_i = 1 To 様式数
            If CType(Page.FindControl("CHK_Y" & T_i.ToString("00")), CheckBox).Enabled = True Then
                CType(Page.FindControl("CHK_Y" & T_i.ToString("00")), CheckBox).Checked = True
            End If
        Next

        ' チェックボックスの状態に応じて削除実行ボタンの活性状態を設定
        SetDelButtonStatus()

    End Sub

    '========================================================================================
    ' 全解除
    '========================================================================================
    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click

        ' Clears every form checkbox, including disabled ones.
        For T_i = 1 To 様式数
            CType(Page.FindControl("CHK_Y" & T_i.ToString("00")), CheckBox).Checked = False
        Next

        ' チェックボックスの状態に応じて削除実行ボタンの活性状態を設定
        SetDelButtonStatus()

    End Sub

    '========================================================================================
    ' 複数保険者
    '========================================================================================
    Protected Sub 複数保険者_Click(sender As Object, e As EventArgs) Handles 複数保険者.Click

        ' Saves the current selection before leaving, so Gamen_Set can restore it when this page
        ' loads again.
        Hensu_Set()

        ' The Param written back names this page in gmenu and clears the sub-menu fields. The
        ' session copy is updated before the redirect ends the request.
        pm.gmenu = "基礎削除.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm

        Response.Redirect("複数選択.aspx")

    End Sub

    '========================================================================================
    ' 進行状況有無
    '========================================================================================
    Protected Sub 状況有無_Click(sender As Object, e As EventArgs) Handles 状況有無.Click

        '2019 クラス
        Dim CS As New ClsCommon
        ' Clears progress-state and base-existence rows for the range and insurers, whichever
        ' forms are checked. It runs the same month-range checks as 削除実行_Click but does not
        ' require any form selection.
        Dim OdbcDbIf As New OdbcDbIf

        Dim Sql As String = ""

        Dim FUKUSU As Integer

        '開始年月のチェック
        If SYM.Text = "" Then
            MSG_STR.Value = "開始年月が未入力です。"
            MSG_KBN.Value = "1"
            SYM.Focus()
            Exit Sub
        End If
        '終了年月のチェック
        If EYM.Text = "" Then
            MSG_STR.Value = "終了年月が未入力です。"
            MSG_KBN.Value = "1"
            EYM.Focus()
            Exit Sub
        End If

        If IsDate(SYM.Text & "/01") = False Then
            MSG_STR.Value = "開始年月に誤りがあります。"
            MSG_KBN.Value = "1"
            SYM.Focus()
            Exit Sub
        End If

        If IsDate(EYM.Text & "/01") = False Then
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

        TUKIS.Value = SYM.Text & "/01"  '2019 開始年月
        TUKIE.Value = EYM.Text & "/01"  '2019 終了年月


        'チェックOFF
        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        ' Same meaning as gFUK in 削除実行_Click: 0 targets the session insurer, 1 targets every
        ' insurer with SEL = 1.
        FUKUSU = IIf(複保.Checked, 1, 0)
        Try
            'データベースオープン
            OdbcDbIf.Connect("kokuho", "kokuho", "<db-password>", -1)

            '基礎状況F：実績
            '基礎状況F
            Sql = ""
            ' The two statements run without BeginTransaction, so each one stands on its own.
            Sql = Sql & " DELETE FROM 状況F as tb1"
            Sql = Sql & "  WHERE tb1.tcd = " & Integer.Parse(TCD_INI.Value)    '都道府県
            If FUKUSU = 0 Then
                Sql = Sql & "    AND tb1.hcd = " & Integer.Parse(HCD_INI.Value)
            Else
                Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            Sql = Sql & "    AND tb1.div = 'C'"
            ' Dates are written with the invariant yyyy/MM/dd format, e.g. "2019/04/01",
            ' regardless of server culture.
            Sql = Sql & "    AND tb1.tuki  BETWEEN '" & Date.Parse(TUKIS.Value).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) & "'"  '2019 開始年月
            Sql = Sql & "                      AND '" & Date.Parse(TUKIE.Value).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) & "'"  '2019 終了年月

            OdbcDbIf.ExecuteSql5(Sql, -1)

            Sql = ""
            ' 基礎有無表 has no div filter, so every kind of row in the range is removed for the chosen
            ' insurers.
            Sql = Sql & " DELETE FROM 基礎有無表 as tb1"
            Sql = Sql & "  WHERE tb1.tcd = " & Integer.Parse(TCD_INI.Value)    '都道府県
            If FUKUSU = 0 Then
                Sql = Sql & "    AND tb1.hcd = " & Integer.Parse(HCD_INI.Value)
            Else
                Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            Sql = Sql & "    AND tb1.tuki  BETWEEN '" & Date.Parse(TUKIS.Value).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) & "'"  '2019 開始年月
            Sql = Sql & "                      AND '" & Date.Parse(TUKIE.Value).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) & "'"  '2019 終了年月

            ' The log entry below is written only after both deletes succeed. It records the
            ' session insurer's name even in multiple-insurer mode.
            OdbcDbIf.ExecuteSql5(Sql, -1)

            'ログ
            CS.Log_Put(OdbcDbIf, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "月報基礎", "削除処理（一括）進行状況", "")

            MSG_STR.Value = "進行状況をクリアしました。"
            MSG_KBN.Value = "1"

        Catch db As Exception
            ' Any failure, including a parse of the hidden fields, ends here with the message
            ' shown to the user.
            MSG_STR.Value = "進行状況のクリア " & db.Message
            MSG_KBN.Value = "1"
        Finally
            OdbcDbIf.Dispose()
            OdbcDbIf.Disconnect()
        End Try

    End Sub

    '========================================================================================
    ' 終了
    '========================================================================================
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click

        ' Dropping the saved selection means the next visit starts with nothing restored.
        Session.Remove("基礎削除")

        Response.Redirect("補助MENU.aspx")

    End Sub

    '========================================================================================
    ' 画面表示
    '========================================================================================
    Protected Function SysLock_Get() As Integer
        ' Returns 1 when a lock row for the user's insurer covers the typed range, or when the
        ' lookup fails. Returns 0 otherwise. Prs_ボタンCtrl uses the result to hide both action
        ' buttons.
        Dim OdbcDbIf As New OdbcDbIf
        Dim wOdrDr As OdbcDataReader = Nothing
        Dim wSQL As String = ""
        Dim Lckym As String = ""       '2019 ''
        Dim StYm As String = ""       '2019 ''
        Dim EdYm As String = ""       '2019 ''

        SysLock_Get = 0

        ' An unparsable start or end leaves its string empty, which makes the result 0 further
        ' down.
        If IsDate(SYM.Text & "/01") Then
            StYm = SYM.Text & "/01"   '2019 開始年月
        End If

        If IsDate(EYM.Text & "/01") Then
            EdYm = EYM.Text & "/01"   '2019 終了年月
        End If

        Try

            ' Reads from the klkyo database through ConnectKyo, not the kokuho database used by
            ' the delete handlers.
            OdbcDbIf.ConnectKyo("klkyo", "kokuho", "<db-password>", -1)

            wSQL = ""
            wSQL = wSQL & " select"
            wSQL = wSQL & " KLGET_YM"
            wSQL = wSQL & " from KLSYSLOCK"
            ' Looks for rows with KLGET = 1 for this prefecture, where HCD is the insurer
            ' registered for the logged-in user in KLUSER.
            wSQL = wSQL & " where KLGET = 1"
            wSQL = wSQL & "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Single quotes in the user ID are doubled to keep the string literal intact.
            wSQL = wSQL & "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            wSQL = wSQL & ";"

            wOdrDr = OdbcDbIf.ExecuteSql2(wSQL, -1)
            If wOdrDr.HasRows = True Then
                ' Only the first returned row is examined.
                wOdrDr.Read()
                If IsDBNull(wOdrDr.Item("KLGET_YM")) = False Then
                    ' KLGET_YM is treated as year-month text and completed to a first-of-month
                    ' date, matching how SYM and EYM are handled.
                    Lckym = wOdrDr.Item("KLGET_YM") & "/01"
                Else
                    Lckym = ""
                End If
                ' If any of the three dates cannot be parsed, including a NULL lock month, the
                ' range counts as unlocked.
                If IsDate(Lckym) = False Or
                IsDate(StYm) = False Or
                IsDate(EdYm) = False Then
                    SysLock_Get = 0
                ElseIf (Date.Parse(Lckym) >= Date.Parse(StYm)) Or
                        (Date.Parse(Lckym) >= Date.Parse(EdYm)) Then
                    ' Locked when the lock month is on or after the start or the end. Example:
                    ' lock 2019/05 with range 2019/04 to 2019/06 gives 1, because May is on or
                    ' after April. Range 2019/06 to 2019/07 gives 0.
                    SysLock_Get = 1
                Else
                    SysLock_Get = 0
                End If
            Else
                SysLock_Get = 0
            End If

        Catch ex As Exception
            ' Any error during the lookup returns 1, so a failed check hides the action buttons.
            SysLock_Get = 1
        Finally
            ' The reader is disposed only when it was created, since a failed connect leaves it
            ' Nothing.
            If wOdrDr IsNot Nothing Then wOdrDr.Dispose()
            OdbcDbIf.Dispose()
            OdbcDbIf.Disconnect()
        End Try
    End Function

End Class
