Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing
Imports System.Data.Odbc

''' <summary>
''' Page for deleting annual-report (事業年報) data for one prefecture and one insurer, or a set of
''' insurers, over a range of fiscal years. Page_Load copies the session "Param" structure into
''' fields and hidden inputs. On the first request it also fills the header, restores checkbox
''' choices saved under session key "年報削除", and then lets Prs_ボタンCtrl decide which of the 14 form
''' checkboxes and which buttons are usable. 削除実行_Click checks the input, then deletes rows from the
''' tables behind each checked form inside one transaction, logging each form, and calls the
''' NanClass NS削 routines after the commit. 複数保険者_Click saves the choices and hands off to
''' 複数選択.aspx. 状況有無_Click clears progress rows without a transaction. SysLock_Get hides both action
''' buttons when a system lock year reaches the chosen range.
''' </summary>
Public Class 年報削除
    Inherits System.Web.UI.Page
    Private guserid As String
    ''' <summary>
    ''' Prefecture code, insurer code, month and fiscal-year values copied from the session Param on
    ''' every request; later code reads these copies and never the session.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Private gﾈﾝｹﾞﾂ As Date
    Private gﾈﾝﾄﾞ As Date
    Private gdiv As Integer
    Private gklpara As String = ""
    Private gken As String = ""
    Private ggap As String = ""
    Private gopt1 As String = ""
    Private gopt3 As String = ""
    Private gLock As Integer = 0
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

    Private gchkkey As String
    Private gupdchk(8) As String

    ''' <summary>
    ''' Shared helper used for master-table lookups (Refer) and Japanese-era conversion (GetWareki)
    ''' during page setup.
    ''' </summary>
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced by the session object in Page_Load. 複数保険者_Click changes its menu fields and writes
    ''' it back to the session before redirecting.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' Checkbox state kept across the trip to 複数選択.aspx: 複保F is 1 when multi-insurer mode is
    ''' checked, else 0, and 削除F(i) is 1 when CHK_Yii is checked, for i from 1 to 様式数 (index 0 is
    ''' not used).
    ''' </summary>
    Private Structure DelF
        Dim 複保F As Integer
        Dim 削除F() As Integer
    End Structure

    Private df As New DelF

    ''' <summary>
    ''' Insurer-number ranges tested by Prs_ボタンCtrl: numbers 1–887 open forms 1–7, and numbers 1–299
    ''' also open forms 8–12.
    ''' </summary>
    Const StHcd全 As Integer = 1
    Const EdHcd全 As Integer = 887
    Const StHcd市 As Integer = 1
    Const EdHcd市 As Integer = 299
    Const StHcd組 As Integer = 300
    Const EdHcd組 As Integer = 887
    ''' <summary>
    ''' Number of form checkboxes, CHK_Y01 to CHK_Y14. Loops build each control ID as "CHK_Y" plus
    ''' the two-digit index, so i = 3 finds CHK_Y03.
    ''' </summary>
    Const 様式数 As Integer = 14

    ''' <summary>
    ''' Runs on every request. Field and hidden-input setup happens each time, while header, default
    ''' and restore work happens only on the first load.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Session.Item("Param") Is Nothing Then
            ' Response.Redirect with a single argument ends the request, so on a lost session none
            ' of the assignments below run.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session.Item("Param")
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

        ' Hidden copies that the delete and clear handlers read for the prefecture code, insurer
        ' code and user, instead of reading the visible text boxes.
        TCD_INI.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        HCD_INI.Value = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        USERID.Value = guserid

        ' First-load setup. On postbacks the controls keep their posted or view-state values.
        If Not IsPostBack Then

            'CLEAR
            bodyid.Style("background-color") = "#F0F8F1"

            ' SYSTEM1 and MENU are hidden fields for the client page, filled from the 運用環境 lookup
            ' and the session menu value.
            SYSTEM1.Value = cm.Refer("運用環境", "SYSTEM", "", "")
            MENU.Value = gmenu

            ' Two-digit display of the prefecture code, for example 7 becomes "07".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")

            ' HNM_INI holds the single insurer's name. Both handlers pass it to Log_Put even in
            ' multi-insurer mode.
            HNM_INI.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ, "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = HNM_INI.Value

            複数保険者.Enabled = False
            複数保険者.ForeColor = Color.Gray

            ' The multi-insurer checkbox and its selection button appear only when gken is "1".
            If gken = "1" Then
                複保.Visible = True
                複数保険者.Visible = True
            Else
                複保.Visible = False
                複数保険者.Visible = False
            End If

            ' Runs after the selection button is disabled by default, so restored multi-insurer
            ' state can turn it back on and blank HCD.
            Call Gamen_Set()

            ' Initial hidden range from the session fiscal year. Both action handlers overwrite
            ' these with "yyyy/01/01" strings before use.
            NENDOS.Value = gﾈﾝﾄﾞ
            NENDOE.Value = gﾈﾝﾄﾞ
            ' Start and end year boxes both default to the session fiscal year's four-digit year,
            ' for example a 2023-04-01 value shows "2023".
            SYYYY.Text = gﾈﾝﾄﾞ.ToString("yyyy")
            EYYYY.Text = gﾈﾝﾄﾞ.ToString("yyyy")
            年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"

            ' Selects the whole year text on focus so typing replaces it.
            SYYYY.Attributes.Add("onfocus", "this.select();")
            EYYYY.Attributes.Add("onfocus", "this.select();")

            SYYYY.Focus()

            削除実行.OnClientClick = "return confirm('事業年報データの削除を行います。よろしいですか？')"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"

        End If

        ' Runs on every request after the year boxes are filled. The lock check inside reads
        ' SYYYY/EYYYY, so on the first load it sees the default years and on postbacks it sees
        ' what the user posted.
        Call Prs_ボタンCtrl()

    End Sub

    ''' <summary>
    ''' Copies the current checkbox states into df and stores df in the session under "年報削除". ReDim
    ''' Preserve grows 削除F one slot per pass, ending with upper bound 14. Returns True in every
    ''' case; its only caller is 複数保険者_Click.
    ''' </summary>
    Private Function Hensu_Set() As Boolean
        Dim i As Integer
        df.複保F = IIf(複保.Checked = True, 1, 0)
        For i = 1 To 様式数
            ReDim Preserve df.削除F(i)
            df.削除F(i) = IIf(CType(Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox).Checked = True, 1, 0)
        Next
        Session.Item("年報削除") = df
        Hensu_Set = True
    End Function

    ''' <summary>
    ''' Restores checkbox states saved by Hensu_Set when the user comes back from 複数選択.aspx. It only
    ''' sets boxes to checked and never unchecks them, and it does nothing when the session key is
    ''' absent, for example after 終了_Click removes it.
    ''' </summary>
    Private Function Gamen_Set() As Boolean
        Dim i As Integer
        If Session.Item("年報削除") IsNot Nothing Then
            df = Session.Item("年報削除")
            ' Same on-state as the checked branch of 複保_CheckedChanged: selection button enabled,
            ' insurer code blanked, name replaced by the multi-insurer label.
            If df.複保F = 1 Then
                複保.Checked = True
                複数保険者.Enabled = True
                複数保険者.ForeColor = Color.Green
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If
            For i = 1 To 様式数
                If df.削除F(i) = 1 Then
                    CType(Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox).Checked = True
                End If
            Next
        End If
        Gamen_Set = True
    End Function

    ''' <summary>
    ''' Enables all 14 form checkboxes in black.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOn()
        Dim i As Integer
        For i = 1 To 様式数
            CType(Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox).Enabled = True
            CType(Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox).ForeColor = Color.Black
        Next
    End Sub

    ''' <summary>
    ''' Disables all 14 form checkboxes in gray. Checked state is left as it is.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOff()
        Dim i As Integer
        For i = 1 To 様式数
            CType(Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox).Enabled = False
            CType(Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox).ForeColor = Color.Gray
        Next
    End Sub

    ''' <summary>
    ''' Sets which form checkboxes and action buttons can be used. With gken "1" all 14 are enabled.
    ''' Otherwise all are disabled and then reopened by insurer number: 150 opens 1–12, 500 opens
    ''' only 1–7, and 900 opens none. Forms 13 and 14 stay disabled in this branch.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()

        If gken = "1" Then
            Call Prs_ボタンCtrlOn()
        Else
            Call Prs_ボタンCtrlOff()
            '全国			(一般01～07)
            If (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd全 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd全) Then
                CHK_Y01.Enabled = True
                CHK_Y01.ForeColor = Color.Black
                CHK_Y02.Enabled = True
                CHK_Y02.ForeColor = Color.Black
                CHK_Y03.Enabled = True
                CHK_Y03.ForeColor = Color.Black
                CHK_Y04.Enabled = True
                CHK_Y04.ForeColor = Color.Black
                CHK_Y05.Enabled = True
                CHK_Y05.ForeColor = Color.Black
                CHK_Y06.Enabled = True
                CHK_Y06.ForeColor = Color.Black
                CHK_Y07.Enabled = True
                CHK_Y07.ForeColor = Color.Black
            End If
            '市町村
            If (gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd市 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd市) Then
                CHK_Y08.Enabled = True
                CHK_Y08.ForeColor = Color.Black
                CHK_Y09.Enabled = True
                CHK_Y09.ForeColor = Color.Black
                CHK_Y10.Enabled = True
                CHK_Y10.ForeColor = Color.Black
                CHK_Y11.Enabled = True
                CHK_Y11.ForeColor = Color.Black
                CHK_Y12.Enabled = True
                CHK_Y12.ForeColor = Color.Black
            End If
        End If

        ' Applied after both branches, so forms 7 and 12 are disabled for every user, including
        ' gken "1".
        CHK_Y07.Enabled = False
        CHK_Y07.ForeColor = Color.Gray
        CHK_Y12.Enabled = False
        CHK_Y12.ForeColor = Color.Gray

        削除実行.Visible = True
        状況有無.Visible = True

        ' The lock check runs only when gopt3 is "1" or "2". A lock result of 1 hides both the
        ' delete and the progress-clear buttons for this request.
        If gopt3 = "1" Or gopt3 = "2" Then
            If SysLock_Get() = 1 Then
                削除実行.Visible = False
                状況有無.Visible = False
            End If
        End If

        ' Runs last so the delete button's enabled state matches the checkboxes even after the
        ' visibility changes above.
        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' Shared handler for all 14 form checkboxes; it only refreshes the delete button state.
    ''' </summary>
    Private Sub SEL_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CHK_Y01.CheckedChanged, CHK_Y02.CheckedChanged, CHK_Y03.CheckedChanged, CHK_Y04.CheckedChanged,
        CHK_Y05.CheckedChanged, CHK_Y06.CheckedChanged, CHK_Y07.CheckedChanged, CHK_Y08.CheckedChanged, CHK_Y09.CheckedChanged, CHK_Y10.CheckedChanged, CHK_Y11.CheckedChanged, CHK_Y12.CheckedChanged,
        CHK_Y13.CheckedChanged, CHK_Y14.CheckedChanged

        SetDelButtonStatus()

    End Sub

    ''' <summary>
    ''' Enables the delete button in red when at least one of the 14 boxes is checked, and grays it
    ''' out otherwise. The loop stops at the first checked box, so with only CHK_Y13 checked it runs
    ''' 13 passes and enables the button.
    ''' </summary>
    Private Sub SetDelButtonStatus()
        Dim i As Integer
        Dim isChecked As Boolean = False
        For i = 1 To 様式数
            If CType(Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox).Checked = True Then
                isChecked = True
                Exit For
            End If
        Next
        If isChecked = True Then
            削除実行.Enabled = True
            削除実行.ForeColor = Color.Red
        Else
            削除実行.Enabled = False
            削除実行.ForeColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' Toggles multi-insurer mode. When it is turned off, the insurer code and its master name are
    ''' restored from the session insurer number.
    ''' </summary>
    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged
        If 複保.Checked = True Then
            複数保険者.Enabled = True
            複数保険者.ForeColor = Color.Green
            HCD.Text = ""
            HNM.Text = "複数保険者処理"
        Else
            複数保険者.Enabled = False
            複数保険者.ForeColor = Color.Gray
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " AND HCD = " & (HCD.Text), "")
        End If
    End Sub

    ''' <summary>
    ''' Validates the years, the form choice and the insurer, then deletes the data. Every failed
    ''' check puts a message in MSG_STR, sets MSG_KBN to "1" for the client page, and returns before
    ''' any database work.
    ''' </summary>
    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click
        Dim cm1 As New ClsCommon

        '**************
        '**  ﾁｪｯｸ    **
        '**************
        If SYYYY.Text = "" Then
            MSG_STR.Value = "開始年度が未入力です。"
            MSG_KBN.Value = "1"
            SYYYY.Focus()
            Exit Sub
        End If

        If EYYYY.Text = "" Then
            MSG_STR.Value = "終了年度が未入力です。"
            MSG_KBN.Value = "1"
            EYYYY.Focus()
            Exit Sub
        End If

        ' A year is valid when "year/01/01" parses as a date, for example "2023" passes and "20x3"
        ' fails.
        If IsDate(SYYYY.Text & "/01/01") = False Then
            MSG_STR.Value = "開始年度に誤りがあります。"
            MSG_KBN.Value = "1"
            SYYYY.Focus()
            Exit Sub
        End If

        If IsDate(EYYYY.Text & "/01/01") = False Then
            MSG_STR.Value = "終了年度に誤りがあります。"
            MSG_KBN.Value = "1"
            EYYYY.Focus()
            Exit Sub
        End If

        ' Ordinal string comparison of the padded dates. For two four-digit years this matches
        ' numeric order, so 2024 to 2023 is rejected and 2023 to 2023 is accepted.
        If SYYYY.Text & "/01/01" > EYYYY.Text & "/01/01" Then
            MSG_STR.Value = "処理年度の範囲に誤りがあります。"
            MSG_KBN.Value = "1"
            SYYYY.Focus()
            Exit Sub
        End If

        ' The range sent to SQL is 1 January of each year. For 2021 to 2023 every delete below
        ' filters nendo BETWEEN '2021/01/01' AND '2023/01/01', both ends included.
        NENDOS.Value = SYYYY.Text & "/01/01"
        NENDOE.Value = EYYYY.Text & "/01/01"

        ' Server-side form check, separate from the client button state, since the request can
        ' arrive with no box checked.
        If Not CHK_Y01.Checked And Not CHK_Y02.Checked And Not CHK_Y03.Checked And Not CHK_Y04.Checked And
            Not CHK_Y05.Checked And Not CHK_Y06.Checked And Not CHK_Y07.Checked And Not CHK_Y08.Checked And
            Not CHK_Y09.Checked And Not CHK_Y10.Checked And Not CHK_Y11.Checked And Not CHK_Y12.Checked And
            Not CHK_Y13.Checked And Not CHK_Y14.Checked Then

            MSG_STR.Value = "削除を行う様式を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If
        '保険者が選択されていない
        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        Dim odbc As New OdbcDbIf
        Dim nan As New NanClass
        Dim sqlstr As String = ""
        '**************
        '**  削除実行 **
        '**************

        Dim fuku_flg As Integer = IIf(複保.Checked = True, 1, 0)

        ' All form deletes and their log calls share one connection and one transaction. Any
        ' exception before the commit reaches the Catch, which rolls back the deletes made so far.
        Try
            odbc.Connect("kokuho", "kokuho", "<db-password>", -1)
            odbc.BeginTransaction()

            ' Each checked form runs the same delete shape: prefecture match, an insurer condition
            ' chosen by fuku_flg, and the nendo range. Then one Log_Put call records the form on
            ' the same connection.
            If CHK_Y01.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nena0 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    ' Correlated lookup: a row is deleted only when the master row with the same
                    ' TCD and HCD has SEL = 1. Rows with no master row give no value and are kept.
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ａ表", "")

            End If

            ' Form 2 covers two tables, nenb0 and nenb02, removed under the same conditions and
            ' logged once.
            If CHK_Y02.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenb0 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenb02 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｂ表（１）", "")

            End If

            If CHK_Y03.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenb2 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｂ表（２）", "")

            End If

            If CHK_Y04.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenb3 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｂ表（３）", "")

            End If

            If CHK_Y05.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenb4 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｂ表（４）", "")

            End If

            ' Form 6 covers five tables, nenc0 and nenc02 to nenc05, with a single log entry after
            ' all five.
            If CHK_Y06.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenc0 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenc02 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenc03 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenc04 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenc05 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)

                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｃ表", "")

            End If

            ' Prs_ボタンCtrl disables CHK_Y07 on every request, yet its delete stays wired here.
            If CHK_Y07.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nend0 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｄ表", "")

            End If

            If CHK_Y08.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nene0 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｅ表（１）", "")

            End If

            If CHK_Y09.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nene2 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｅ表（２）", "")

            End If

            If CHK_Y10.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nene3 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｅ表（３）", "")

            End If

            ' Form 11 covers five tables, nenf0 and nenf02 to nenf05, logged once.
            If CHK_Y11.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenf0 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenf02 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenf03 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenf04 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenf05 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)

                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｆ表", "")

            End If

            If CHK_Y12.Checked Then

                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM neng0 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                If fuku_flg = 0 Then
                    sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
                Else
                    sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｇ表", "")

            End If

            ' Forms 13 and 14 delete prefecture-level rows stored with hcd = 0 and ignore fuku_flg
            ' and the selected insurer.
            If CHK_Y13.Checked Then
                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nenb県 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                sqlstr = sqlstr + "    AND tb1.hcd = 0"
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｂ表（１）（都道府県）", "")

            End If

            If CHK_Y14.Checked Then
                sqlstr = ""
                sqlstr = sqlstr + " DELETE FROM nene県 as tb1"
                sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
                sqlstr = sqlstr + "    AND tb1.hcd = 0"
                sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
                sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
                Call odbc.ExecuteSql5(sqlstr, -1)
                Call cm1.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）Ｅ表（１）（都道府県）", "")
            End If

            ' Commit comes before the NS削 calls, so those calls run outside this transaction. If
            ' one of them throws, the deletions above are already committed while the Catch still
            ' shows an error message.
            odbc.CommitTransaction()

            ' Only NS削1 takes the insurer code. All three take the prefecture, the parsed year
            ' range and fuku_flg.
            Call nan.NS削1(odbc, Integer.Parse(TCD_INI.Value), Integer.Parse(HCD_INI.Value), Date.Parse(NENDOS.Value), Date.Parse(NENDOE.Value), fuku_flg)
            Call nan.NS削2(odbc, Integer.Parse(TCD_INI.Value), Date.Parse(NENDOS.Value), Date.Parse(NENDOE.Value), fuku_flg)
            Call nan.NS削4(odbc, Integer.Parse(TCD_INI.Value), Date.Parse(NENDOS.Value), Date.Parse(NENDOE.Value), fuku_flg)

            MSG_STR.Value = "削除処理 終了しました。"
            MSG_KBN.Value = "1"
            ' Exit Sub inside Try still runs the Finally block, so the connection is closed on
            ' success too.
            Exit Sub

        Catch ex As Exception

            ' The error text is the prefix plus the exception message, shown through the same
            ' MSG_STR/MSG_KBN pair.
            MSG_STR.Value = "削除処理 " & ex.Message
            MSG_KBN.Value = "1"
            odbc.RollbackTransaction()

        Finally
            ' Runs on success, on a validation-free failure and after rollback alike.
            odbc.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Refreshes enablement first, then checks only the boxes that are enabled. A non-gken user
    ''' with insurer 500 gets CHK_Y01 to CHK_Y06 checked, since 7 is disabled.
    ''' </summary>
    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click
        Dim i As Integer
        Call Prs_ボタンCtrl()
        For i = 1 To 様式数
            If CType(Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox).Enabled = True Then
                CType(Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox).Checked = True
            End If
        Next
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Unchecks all 14 boxes, disabled ones included, then refreshes the delete button.
    ''' </summary>
    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click
        Dim i As Integer
        For i = 1 To 様式数
            CType(Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox).Checked = False
        Next
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Saves the current checkboxes to the session and records this page in pm.gmenu, with its
    ''' sub-menu fields cleared. It then stores pm back as "Param" before going to 複数選択.aspx, so
    ''' Page_Load and Gamen_Set can rebuild this screen on return.
    ''' </summary>
    Protected Sub 複数保険者_Click(sender As Object, e As EventArgs) Handles 複数保険者.Click
        Call Hensu_Set()
        pm.gmenu = "年報削除.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session.Item("Param") = pm
        Response.Redirect("複数選択.aspx")
    End Sub

    ''' <summary>
    ''' Clears progress records for the year range and insurer choice. It uses the same year and
    ''' insurer checks as the delete button but does not require a form to be checked.
    ''' </summary>
    Protected Sub 状況有無_Click(sender As Object, e As EventArgs) Handles 状況有無.Click
        Dim clm As New ClsCommon
        Dim odbc As New OdbcDbIf
        Dim sqlstr As String = ""

        '**************
        '**  ﾁｪｯｸ    **
        '**************
        If SYYYY.Text = "" Then
            MSG_STR.Value = "開始年度が未入力です。"
            MSG_KBN.Value = "1"
            SYYYY.Focus()
            Exit Sub
        End If

        If EYYYY.Text = "" Then
            MSG_STR.Value = "終了年度が未入力です。"
            MSG_KBN.Value = "1"
            EYYYY.Focus()
            Exit Sub
        End If

        If IsDate(SYYYY.Text & "/01/01") = False Then
            MSG_STR.Value = "開始年度に誤りがあります。"
            MSG_KBN.Value = "1"
            SYYYY.Focus()
            Exit Sub
        End If

        If IsDate(EYYYY.Text & "/01/01") = False Then
            MSG_STR.Value = "終了年度に誤りがあります。"
            MSG_KBN.Value = "1"
            EYYYY.Focus()
            Exit Sub
        End If

        If SYYYY.Text & "/01/01" > EYYYY.Text & "/01/01" Then
            MSG_STR.Value = "処理年度の範囲に誤りがあります。"
            MSG_KBN.Value = "1"
            SYYYY.Focus()
            Exit Sub
        End If

        NENDOS.Value = SYYYY.Text & "/01/01"
        NENDOE.Value = EYYYY.Text & "/01/01"

        '保険者が選択されていない
        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        Dim fuku_flg As Integer = IIf(複保.Checked = True, 1, 0)

        ' No transaction is opened here. If the second delete fails, rows already removed by the
        ' first one stay removed.
        Try

            odbc.Connect("kokuho", "kokuho", "<db-password>", -1)

            '*********************
            '** 年報進行状況ファイル
            '*********************
            sqlstr = ""
            ' Only progress rows with div 'N' are removed from 状況F.
            sqlstr = sqlstr + " DELETE FROM 状況F as tb1"
            sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
            If fuku_flg = 0 Then
                sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
            Else
                sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            sqlstr = sqlstr + "    AND tb1.div = 'N'"
            sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
            sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
            Call odbc.ExecuteSql5(sqlstr, -1)

            sqlstr = ""
            ' Only rows with div = 2 are removed from 月年有無表, followed by one log entry for the
            ' whole clear.
            sqlstr = sqlstr + " DELETE FROM 月年有無表 as tb1"
            sqlstr = sqlstr + "  WHERE tb1.tcd = " + Integer.Parse(TCD_INI.Value).ToString
            If fuku_flg = 0 Then
                sqlstr = sqlstr + "    AND tb1.hcd = " + Integer.Parse(HCD_INI.Value).ToString
            Else
                sqlstr = sqlstr + "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            sqlstr = sqlstr + "    AND tb1.div = 2"
            sqlstr = sqlstr + "    AND tb1.nendo BETWEEN '" + NENDOS.Value + "'"
            sqlstr = sqlstr + "                      AND '" + NENDOE.Value + "'"
            Call odbc.ExecuteSql5(sqlstr, -1)
            Call clm.Log_Put(odbc, USERID.Value, NENDOS.Value, NENDOE.Value, HNM_INI.Value, "事業年報", "削除処理（一括）進行状況", "")

            MSG_STR.Value = "進行状況をクリアしました。"
            MSG_KBN.Value = "1"

        Catch ex As Exception
            ' Errors are reported through the same message pair. The page itself is left
            ' unchanged.
            MSG_STR.Value = "進行状況のクリア " & ex.Message
            MSG_KBN.Value = "1"
        Finally
            odbc.Dispose()
            odbc.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Dropping the saved checkbox state here means the next visit starts with nothing restored by
    ''' Gamen_Set.
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Session.Remove("年報削除")
        Response.Redirect("補助MENU.aspx")
    End Sub
    ''' <summary>
    ''' Returns 1 when a system lock blocks the chosen range, else 0. It reads the first KLSYSLOCK
    ''' row with KLNEN = 1 for this prefecture and for the HCD that KLUSER links to the login ID.
    ''' </summary>
    Protected Function SysLock_Get() As Integer
        Dim odbc As New OdbcDbIf
        Dim odr As OdbcDataReader = Nothing
        Dim sqlstr As String = ""
        Dim Lock_nen As String = ""
        Dim sdate As String = ""
        Dim edate As String = ""

        SysLock_Get = 0
        ' An invalid start or end year leaves sdate or edate empty, which later forces the result
        ' to 0.
        If IsDate(SYYYY.Text & "/01/01") Then
            sdate = SYYYY.Text & "/01/01"
        End If
        If IsDate(EYYYY.Text & "/01/01") Then
            edate = EYYYY.Text & "/01/01"
        End If

        Try
            odbc.ConnectKyo("klkyo", "kokuho", "<db-password>", -1)

            sqlstr = ""
            sqlstr = sqlstr & " select"
            sqlstr = sqlstr & " KLNEN_YM"
            sqlstr = sqlstr & " from KLSYSLOCK"
            sqlstr = sqlstr & " where KLNEN = 1"
            sqlstr = sqlstr & "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Single quotes in the user ID are doubled so it stays one SQL string literal.
            sqlstr = sqlstr & "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            sqlstr = sqlstr & ";"
            odr = odbc.ExecuteSql2(sqlstr, -1)

            If odr.HasRows Then
                odr.Read()
                If Not IsDBNull(odr("KLNEN_YM")) Then
                    ' The stored lock value becomes a date by appending "/01/01"; a value that
                    ' does not parse that way gives a result of 0.
                    Lock_nen = odr("KLNEN_YM") & "/01/01"
                Else
                    Lock_nen = ""
                End If

                ' Locked when the lock date is on or after either range end. With a lock date of
                ' 2023/01/01, the range 2022–2024 gives 1 and the range 2024–2025 gives 0.
                If Not IsDate(Lock_nen) Or
                    Not IsDate(sdate) Or
                    Not IsDate(edate) Then
                    SysLock_Get = 0
                ElseIf Date.Parse(Lock_nen) >= Date.Parse(sdate) Or
                    Date.Parse(Lock_nen) >= Date.Parse(edate) Then
                    SysLock_Get = 1
                Else
                    SysLock_Get = 0
                End If
            Else
                SysLock_Get = 0
            End If

        Catch
            ' Any exception, for example a failed connection, reports the range as locked, so both
            ' buttons are hidden.
            SysLock_Get = 1
        Finally
            ' The reader is closed before the connection is disposed and disconnected.
            If odr IsNot Nothing Then odr.Dispose()
            odbc.Dispose()
            odbc.Disconnect()
        End Try
    End Function

End Class
