Imports System.Math
Imports System.Data.Odbc

''' <summary>
''' Web page that deletes monthly-report rows for the chosen forms over a month range (and, for some
''' forms, a fiscal-year range), and can also clear progress records. Rows are deleted for one
''' insurer or, in multi-insurer mode, for every insurer flagged SEL = 1. Login state comes from
''' Session("Param"), and checkbox choices are kept in Session("月報削除") across the trip to 複数選択.aspx.
''' </summary>
Public Class 月報削除
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Prs_ボタンCtrl checks the insurer number against the 全 range (1–887) and the 市 range (1–299).
    ''' For example, insurer 150 is in both ranges and gets forms 01–03, 05 and 06, insurer 500 gets
    ''' only 01–03, and insurer 900 gets none.
    ''' </summary>
    Const StHcd全 As Integer = 1
    Const EdHcd全 As Integer = 887
    Const StHcd市 As Integer = 1
    Const EdHcd市 As Integer = 299
    Const StHcd組 As Integer = 300
    Const EdHcd組 As Integer = 887

    ''' <summary>
    ''' Refilled from Session("Param") on every request, because page fields do not survive a
    ''' postback; the g-prefixed fields below are copies of its members.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct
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

    Dim cm As New ClsCommon

    ''' <summary>
    ''' Number of form checkboxes, named CHK_Y01 to CHK_Y07. Loops build each ID with the "00"
    ''' format, so ii = 7 gives "CHK_Y07".
    ''' </summary>
    Const 様式数 As Integer = 7


    ''' <summary>
    ''' Snapshot of the screen selections stored in Session("月報削除"). 複保F is 1 when multi-insurer
    ''' mode is checked, and 削除F(ii) is 1 when form ii is checked. Slots run from 1 to 様式数, and slot
    ''' 0 is never written.
    ''' </summary>
    Private Structure DelF
        Dim 複保F As Integer
        Dim 削除F As Integer()
    End Structure

    Dim df As New DelF

    ''' <summary>
    ''' Runs on every request and ends by calling Prs_ボタンCtrl, so checkbox enabling and the lock
    ''' check are redone on each postback before any click handler runs.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Response.Redirect(url) ends the request, so the copying below happens only when the
        ' session still holds Param.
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
        ' Hidden fields carry the login prefecture, insurer and user to the handlers. The delete
        ' code reads HCD_INI rather than the HCD text box, which is blanked in multi-insurer mode.
        TCD_INI.Value = CStr(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ)
        HCD_INI.Value = CStr(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ)
        USERID.Value = guserid
        ' First load only: later requests keep control values from the posted form and view state.
        If Not Page.IsPostBack Then

            bodyid.Style("background-color") = "#F0F8F1"

            SYSTEM1.Value = cm.Refer("運用環境", "SYSTEM", "", "")
            MENU.Value = gmenu
            ' The prefecture code is padded to two digits, so 7 shows as "07".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & CStr(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ), "")

            ' HNM_INI keeps the login insurer's name. It is later passed to Log_Put as the label
            ' for every delete, even in multi-insurer mode.
            HNM_INI.Value = cm.Refer("保険者マスタ", "HNM", "TCD = " & CStr(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND HCD=" & CStr(gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ), "")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = HNM_INI.Value

            複数保険者.Enabled = False
            複数保険者.ForeColor = System.Drawing.Color.Gray
            ' The multi-insurer checkbox and button appear only when gken is "1". The button
            ' starts disabled and becomes active through 複保_CheckedChanged or Gamen_Set.
            If gken = "1" Then
                複保.Visible = True
                複数保険者.Visible = True
            Else
                複保.Visible = False
                複数保険者.Visible = False
            End If

            ' Must run after the defaults above so that restored multi-insurer state overrides the
            ' enabled state, colour and HCD/HNM text just set.
            Gamen_Set()

            ' Both ends of the month range default to the session month. Hidden fields get the
            ' full date, and text boxes get the "yyyy/MM" form that the handlers extend with
            ' "/01".
            TUKIS.Value = CStr(gﾈﾝｹﾞﾂ)
            TUKIE.Value = CStr(gﾈﾝｹﾞﾂ)
            SYM.Text = gﾈﾝｹﾞﾂ.ToString("yyyy/MM")
            EYM.Text = gﾈﾝｹﾞﾂ.ToString("yyyy/MM")
            年月.Text = cm.GetWareki(gﾈﾝｹﾞﾂ.ToString("yyyyMMdd")) & "年" & gﾈﾝｹﾞﾂ.ToString("M月")
            ' Both ends of the year range default to the session fiscal year; text boxes show only
            ' the four-digit year.
            NENDOS.Value = CStr(gﾈﾝﾄﾞ)
            NENDOE.Value = CStr(gﾈﾝﾄﾞ)
            SYY.Text = gﾈﾝﾄﾞ.ToString("yyyy")
            EYY.Text = gﾈﾝﾄﾞ.ToString("yyyy")
            年度.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度"

            ' Selects the whole text on focus so a typed value replaces the old one.
            SYM.Attributes.Add("onfocus", "this.select();")
            EYM.Attributes.Add("onfocus", "this.select();")
            SYY.Attributes.Add("onfocus", "this.select();")
            EYY.Attributes.Add("onfocus", "this.select();")
            SYM.Focus()

            '削除を行いますか？　確認メッセージ
            削除実行.OnClientClick = "return confirm('事業月報データの削除を行います。よろしいですか？')"
            状況有無.OnClientClick = "return confirm('進行状況をクリアします。よろしいですか？')"
        End If

        'チェックボックスの利用controlチェック
        Prs_ボタンCtrl()

    End Sub

    ''' <summary>
    ''' Writes the multi-insurer flag and each form checkbox into df and stores df in
    ''' Session("月報削除"), so Gamen_Set can restore them when the page is loaded fresh again. It
    ''' always returns True.
    ''' </summary>
    Private Function Hensu_Set() As Boolean
        '画面項目のhensu記憶
        df.複保F = If(複保.Checked, 1, 0)
        For ii As Integer = 1 To 様式数
            ' ReDim Preserve grows the array to ii + 1 elements on each pass, keeping earlier
            ' values. After the loop it holds indices 0 to 7.
            ReDim Preserve df.削除F(ii)
            ' FindControl returns Nothing when no control has that ID, so every CHK_Y01 to CHK_Y07
            ' control must exist or reading Checked throws.
            df.削除F(ii) = If(CType(Me.Page.FindControl("CHK_Y" & ii.ToString("00")), CheckBox).Checked, 1, 0)
        Next
        Session("月報削除") = df
        Return True
    End Function

    ''' <summary>
    ''' Called only on first load. The saved entry stays in the session until 終了_Click removes it,
    ''' so selections reappear on any later fresh load in the same session.
    ''' </summary>
    Private Function Gamen_Set() As Boolean
        If Not (Session("月報削除") Is Nothing) Then
            df = CType(Session("月報削除"), DelF)
            ' Mirrors the checked branch of 複保_CheckedChanged: the insurer code is blanked and the
            ' name shows the multi-insurer label.
            If df.複保F = 1 Then
                複保.Checked = True
                複数保険者.Enabled = True
                複数保険者.ForeColor = System.Drawing.Color.Green
                HCD.Text = ""
                HNM.Text = "複数保険者処理"
            End If
            For ii As Integer = 1 To 様式数
                ' Relies on 削除F having slots up to 様式数, which Hensu_Set sets up before storing.
                If df.削除F(ii) = 1 Then
                    CType(Me.Page.FindControl("CHK_Y" & ii.ToString("00")), CheckBox).Checked = True
                End If
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Enables all seven form checkboxes and shows them in black.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOn()
        'チェックボックスボタン制御
        For ii As Integer = 1 To 様式数
            CType(Me.Page.FindControl("CHK_Y" & ii.ToString("00")), CheckBox).Enabled = True
            CType(Me.Page.FindControl("CHK_Y" & ii.ToString("00")), CheckBox).ForeColor = System.Drawing.Color.Black
        Next
    End Sub

    ''' <summary>
    ''' Disables all seven form checkboxes and greys them out.
    ''' </summary>
    Private Sub Prs_ボタンCtrlOff()
        'チェックボックスボタン制御
        For ii As Integer = 1 To 様式数
            CType(Me.Page.FindControl("CHK_Y" & ii.ToString("00")), CheckBox).Enabled = False
            CType(Me.Page.FindControl("CHK_Y" & ii.ToString("00")), CheckBox).ForeColor = System.Drawing.Color.Gray
        Next
    End Sub

    ''' <summary>
    ''' Decides which forms may be chosen. When gken is "1", all seven are enabled; otherwise all
    ''' are disabled and then reopened by insurer-number range. Either way, 04 and 07 are then
    ''' disabled. If gopt3 is "1" or "2" and SysLock_Get returns 1, both action buttons are hidden.
    ''' </summary>
    Private Sub Prs_ボタンCtrl()
        'チェックボックスボタン制御
        If gken = "1" Then
            Prs_ボタンCtrlOn()
        Else
            Prs_ボタンCtrlOff()
            ' The 全 range reopens forms 01–03. Insurers also inside the 市 range additionally get
            ' 05 and 06 below.
            If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd全 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd全 Then
                CHK_Y01.Enabled = True : CHK_Y01.ForeColor = System.Drawing.Color.Black
                CHK_Y02.Enabled = True : CHK_Y02.ForeColor = System.Drawing.Color.Black
                CHK_Y03.Enabled = True : CHK_Y03.ForeColor = System.Drawing.Color.Black
            End If
            If gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ >= StHcd市 And gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ <= EdHcd市 Then
                CHK_Y05.Enabled = True : CHK_Y05.ForeColor = System.Drawing.Color.Black
                CHK_Y06.Enabled = True : CHK_Y06.ForeColor = System.Drawing.Color.Black
            End If
        End If
        'hide要素
        CHK_Y04.Enabled = False : CHK_Y04.ForeColor = System.Drawing.Color.Gray
        ' Applied after both branches, so 07 ends up disabled and hidden whatever gken or the
        ' insurer number is.
        CHK_Y07.Enabled = False : CHK_Y07.ForeColor = System.Drawing.Color.Gray : CHK_Y07.Visible = False
        削除実行.Visible = True
        状況有無.Visible = True
        'システムロック有の場合は、ボタンを不可
        If gopt3 = "1" Or gopt3 = "2" Then
            'システムロックの確認
            If SysLock_Get() = 1 Then
                削除実行.Visible = False
                状況有無.Visible = False
            End If
        End If
        ' Runs last so the delete button's enabled state and colour match the current checks. The
        ' lock check above changes only visibility.
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' One handler for all seven checkboxes, so any change recomputes the delete button state.
    ''' </summary>
    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_Y01.CheckedChanged, CHK_Y02.CheckedChanged, CHK_Y03.CheckedChanged, CHK_Y04.CheckedChanged, CHK_Y05.CheckedChanged, CHK_Y06.CheckedChanged, CHK_Y07.CheckedChanged
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Enables the delete button, in red, when at least one form box is checked; otherwise it is
    ''' disabled and grey. It reads Checked only, so a checked box counts even if it is disabled.
    ''' </summary>
    Private Sub SetDelButtonStatus()
        Dim hasChecked As Boolean = False

        ' 全てのチェックボックスをチェック
        For i As Integer = 1 To 様式数
            Dim chk As CheckBox = CType(Me.Page.FindControl("CHK_Y" & i.ToString("00")), CheckBox)
            If chk.Checked Then
                hasChecked = True          ' 一つでもチェックが入っている
                ' The first checked box settles the answer, so the rest are not read.
                Exit For
            End If
        Next

        ' ---- 削除ボタンの見た目と有効／無効を切り替え ----
        If hasChecked Then
            削除実行.Enabled = True
            削除実行.ForeColor = System.Drawing.Color.Red  ' 有効→赤文字
        Else
            削除実行.Enabled = False
            削除実行.ForeColor = System.Drawing.Color.Gray ' 無効→グレー文字
        End If
    End Sub

    ''' <summary>
    ''' In multi-insurer mode, the insurer code is blanked and the name shows a label. Unchecking
    ''' restores the login insurer and looks its name up again using the padded code, for example
    ''' HCD = 005. HCD_INI is unchanged in both cases; only 複保.Checked decides the delete scope.
    ''' </summary>
    Protected Sub 複保_CheckedChanged(sender As Object, e As EventArgs) Handles 複保.CheckedChanged
        If 複保.Checked Then
            複数保険者.Enabled = True
            複数保険者.ForeColor = System.Drawing.Color.Green
            HCD.Text = ""
            HNM.Text = "複数保険者処理"
        Else
            複数保険者.Enabled = False
            複数保険者.ForeColor = System.Drawing.Color.Gray
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "TCD = " & CStr(gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ) & " AND HCD = " & HCD.Text, "")
        End If
    End Sub

    ''' <summary>
    ''' Validates the month range, then the year range, then turns them into invariant date strings.
    ''' It then deletes each checked form's tables inside one transaction, writing one log entry per
    ''' form. After commit it calls the GanClass GS削 steps and shows a message.
    ''' </summary>
    Protected Sub 削除実行_Click(sender As Object, e As EventArgs) Handles 削除実行.Click

        ' This local instance shadows the page-level cm for the rest of the handler.
        Dim cm As New ClsCommon

        ' Each failed check sets the message, sets MSG_KBN to "1", focuses the field and leaves
        ' before any database work. Only the first failure is reported.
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
        ' Appending "/01" turns the typed "yyyy/MM" into a full date, so text with month 13, or an
        ' empty month part, fails here.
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
        ' Compared as dates, so a start month after the end month is rejected.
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

        ' A year is valid when the year plus "/01/01" parses as a date.
        If IsDate(SYY.Text & "/01/01") = False Then
            MSG_STR.Value = "開始年度に誤りがあります。"
            MSG_KBN.Value = "1"
            SYY.Focus()
            Exit Sub
        End If
        If IsDate(EYY.Text & "/01/01") = False Then
            MSG_STR.Value = "終了年度に誤りがあります。"
            MSG_KBN.Value = "1"
            EYY.Focus()
            Exit Sub
        End If
        ' Compared as strings, character by character. For two four-digit years this matches
        ' numeric order.
        If (SYY.Text & "/01/01") > (EYY.Text & "/01/01") Then
            MSG_STR.Value = "処理年度の範囲に誤りがあります。"
            MSG_KBN.Value = "1"
            SYY.Focus()
            Exit Sub
        End If

        ' Re-formats the range as invariant "yyyy/MM/dd" strings in hidden fields, so a month
        ' typed as 4 becomes 04 with day 01. These strings become the BETWEEN literals below and
        ' are parsed again for the GS削 calls.
        TUKIS.Value = DateTime.Parse(SYM.Text & "/01").ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
        TUKIE.Value = DateTime.Parse(EYM.Text & "/01").ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
        NENDOS.Value = DateTime.Parse(SYY.Text & "/01/01").ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
        NENDOE.Value = DateTime.Parse(EYY.Text & "/01/01").ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)

        ' A server-side check that does not depend on the delete button's enabled state.
        If CHK_Y01.Checked = False And CHK_Y02.Checked = False And CHK_Y03.Checked = False And CHK_Y04.Checked = False And CHK_Y05.Checked = False And CHK_Y06.Checked = False And CHK_Y07.Checked = False Then
            MSG_STR.Value = "削除を行う様式を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If

        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If
        Dim odbc As New OdbcDbIf
        Dim cls_GanClass As New GanClass
        Dim Sql As String = ""
        Dim mSel As Integer
        ' 0 limits each delete to the login insurer (tcd and hcd). 1 instead matches any insurer
        ' in the prefecture whose 保険者マスタ row has SEL = 1, through a correlated subquery on each
        ' row.
        mSel = If(複保.Checked, 1, 0)
        Try
            ' The deletes for all selected forms share one transaction, so an exception in any of
            ' them reaches the Catch, which rolls back the uncommitted deletes.
            odbc.Connect("kokuho", "kokuho", "kokuho", -1)
            odbc.BeginTransaction()
            ' Form 01 covers one table, filtered by prefecture, insurer scope and month range.
            If CHK_Y01.Checked = True Then
                Sql = "" : Sql = Sql & " DELETE FROM getua0 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)

                cm.Log_Put(odbc, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "事業月報", "削除処理（一括）Ａ表", "")
            End If
            ' Form 02 deletes from two tables. Both are also filtered by fiscal year, so a row
            ' must fall inside both the month range and the year range.
            If CHK_Y02.Checked = True Then
                Sql = "" : Sql = Sql & " DELETE FROM getub0 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.nendo BETWEEN '" & NENDOS.Value & "'"
                Sql = Sql & "                      AND '" & NENDOE.Value & "'"
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)
                Sql = "" : Sql = Sql & " DELETE FROM getub02 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.nendo BETWEEN '" & NENDOS.Value & "'"
                Sql = Sql & "                      AND '" & NENDOE.Value & "'"
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)

                cm.Log_Put(odbc, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "事業月報", "削除処理（一括）Ｂ表", "")
            End If
            ' Form 03 deletes from five tables, getuc0 and getuc02 to getuc05, using the month
            ' range only.
            If CHK_Y03.Checked = True Then
                Sql = "" : Sql = Sql & " DELETE FROM getuc0 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)
                Sql = "" : Sql = Sql & " DELETE FROM getuc02 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)
                Sql = "" : Sql = Sql & " DELETE FROM getuc03 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)
                Sql = "" : Sql = Sql & " DELETE FROM getuc04 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)
                Sql = "" : Sql = Sql & " DELETE FROM getuc05 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)

                ' One log entry per form, written after all of that form's tables are deleted.
                cm.Log_Put(odbc, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "事業月報", "削除処理（一括）Ｃ表", "")
            End If
            ' Form 04 covers one table and the month range. Prs_ボタンCtrl always disables its
            ' checkbox.
            If CHK_Y04.Checked = True Then
                Sql = "" : Sql = Sql & " DELETE FROM getud0 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)

                cm.Log_Put(odbc, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "事業月報", "削除処理（一括）Ｄ表", "")
            End If
            ' Form 05, like form 02, filters by both fiscal year and month.
            If CHK_Y05.Checked = True Then
                Sql = "" : Sql = Sql & " DELETE FROM getue0 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.nendo BETWEEN '" & NENDOS.Value & "'"
                Sql = Sql & "                      AND '" & NENDOE.Value & "'"
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)

                cm.Log_Put(odbc, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "事業月報", "削除処理（一括）Ｅ表", "")
            End If
            ' Form 06 deletes from five tables, getuf0 and getuf02 to getuf05, using the month
            ' range only.
            If CHK_Y06.Checked = True Then
                Sql = "" : Sql = Sql & " DELETE FROM getuf0 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)
                Sql = "" : Sql = Sql & " DELETE FROM getuf02 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)
                Sql = "" : Sql = Sql & " DELETE FROM getuf03 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)
                Sql = "" : Sql = Sql & " DELETE FROM getuf04 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)
                Sql = "" : Sql = Sql & " DELETE FROM getuf05 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)

                cm.Log_Put(odbc, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "事業月報", "削除処理（一括）Ｆ表", "")
            End If
            ' Form 07 covers one table and the month range. Prs_ボタンCtrl always disables and hides
            ' its checkbox.
            If CHK_Y07.Checked = True Then
                Sql = "" : Sql = Sql & " DELETE FROM GETU70_2 as tb1"
                Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
                If mSel = 0 Then
                    Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
                Else
                    Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
                End If
                Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
                Sql = Sql & "                      AND '" & TUKIE.Value & "'"
                odbc.ExecuteSql5(Sql, -1)

                cm.Log_Put(odbc, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "事業月報", "削除処理（一括）７０歳以上一般分　２割負担者", "")
            End If
            ' The commit happens before the GS削 calls. If one of those calls throws, the Catch
            ' still runs, but the form deletes are already committed.
            odbc.CommitTransaction()
            'KLGETSTS処理
            cls_GanClass.GS削1(odbc, Integer.Parse(TCD_INI.Value), Integer.Parse(HCD_INI.Value), DateTime.Parse(TUKIS.Value), DateTime.Parse(TUKIE.Value), mSel)
            ' GS削1 also receives the login insurer. GS削2 and GS削4 receive only the prefecture, the
            ' month range and the scope flag.
            cls_GanClass.GS削2(odbc, Integer.Parse(TCD_INI.Value), DateTime.Parse(TUKIS.Value), DateTime.Parse(TUKIE.Value), mSel)
            cls_GanClass.GS削4(odbc, Integer.Parse(TCD_INI.Value), DateTime.Parse(TUKIS.Value), DateTime.Parse(TUKIE.Value), mSel)

            ' Reached only when the deletes, the commit and all three GS削 calls finish without an
            ' exception.
            MSG_STR.Value = "削除処理 終了しました。"
            MSG_KBN.Value = "1"
        Catch ex As Exception
            ' The exception text follows a fixed prefix so the user sees which step failed.
            MSG_STR.Value = "削除処理 " & ex.Message
            MSG_KBN.Value = "1"
            odbc.RollbackTransaction()
        Finally
            ' Runs on both success and failure, so the connection is always released.
            odbc.Disconnect()
        End Try


    End Sub

    ''' <summary>
    ''' Calls Prs_ボタンCtrl first so Enabled is current, then checks only the enabled boxes. For
    ''' example, when gken is not "1", insurer 500 gets just 01–03 checked.
    ''' </summary>
    Protected Sub 全選択_Click(sender As Object, e As EventArgs) Handles 全選択.Click
        'チェックボックスボタン制御
        Prs_ボタンCtrl()
        For ii As Integer = 1 To 様式数
            If CType(Me.Page.FindControl("CHK_Y" & ii.ToString("00")), CheckBox).Enabled = True Then
                CType(Me.Page.FindControl("CHK_Y" & ii.ToString("00")), CheckBox).Checked = True
            End If
        Next
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Clears every box, including disabled ones, then greys out the delete button.
    ''' </summary>
    Protected Sub 全解除_Click(sender As Object, e As EventArgs) Handles 全解除.Click
        For ii As Integer = 1 To 様式数
            CType(Me.Page.FindControl("CHK_Y" & ii.ToString("00")), CheckBox).Checked = False
        Next
        SetDelButtonStatus()
    End Sub

    ''' <summary>
    ''' Saves the current selections, sets gmenu to this page, clears gmenu1 to gmenu3, writes pm
    ''' back to the session and opens the multi-insurer selection page.
    ''' </summary>
    Protected Sub 複数保険者_Click(sender As Object, e As EventArgs) Handles 複数保険者.Click
        '画面項目のhensu記憶
        Hensu_Set()
        '複数保険者画面へ飛ぶ
        pm.gmenu = "月報削除.aspx"
        pm.gmenu1 = ""
        pm.gmenu2 = ""
        pm.gmenu3 = ""
        Session("Param") = pm
        ' Response.Redirect ends this request, so nothing after it runs.
        Response.Redirect("複数選択.aspx")
    End Sub

    ''' <summary>
    ''' Clears progress records for the month range and insurer scope. It repeats the month checks
    ''' of the delete handler but not the year or form checks. No transaction is used, so if the
    ''' second delete fails, the first has already taken effect.
    ''' </summary>
    Protected Sub 状況有無_Click(sender As Object, e As EventArgs) Handles 状況有無.Click

        Dim cm As New ClsCommon

        Dim odbc As New OdbcDbIf
        Dim Sql As String = ""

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

        TUKIS.Value = DateTime.Parse(SYM.Text & "/01").ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
        TUKIE.Value = DateTime.Parse(EYM.Text & "/01").ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)

        If HCD_INI.Value = "" Then
            MSG_STR.Value = "削除を行う保険者を選択して下さい。"
            MSG_KBN.Value = "1"
            Exit Sub
        End If
        Dim mSel As Integer
        mSel = If(複保.Checked, 1, 0)
        Try
            odbc.Connect("kokuho", "kokuho", "kokuho", -1)
            ' Removes progress rows whose div is 'G' within the month range.
            Sql = " DELETE FROM 状況F as tb1"
            Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
            If mSel = 0 Then
                Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
            Else
                Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            Sql = Sql & "    AND tb1.div = 'G'"
            Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
            Sql = Sql & "                      AND '" & TUKIE.Value & "'"
            odbc.ExecuteSql5(Sql, -1)

            ' Removes rows of 月年有無表 whose div is 1 within the month range.
            Sql = " DELETE FROM 月年有無表 as tb1"
            Sql = Sql & "  WHERE tb1.tcd = " & CStr(Integer.Parse(TCD_INI.Value))
            If mSel = 0 Then
                Sql = Sql & "    AND tb1.hcd = " & CStr(Integer.Parse(HCD_INI.Value))
            Else
                Sql = Sql & "    AND (select SEL from 保険者マスタ where TCD = tb1.TCD And HCD = tb1.HCD) = 1"
            End If
            Sql = Sql & "    AND tb1.div = 1"
            Sql = Sql & "    AND tb1.tuki  BETWEEN '" & TUKIS.Value & "'"
            Sql = Sql & "                      AND '" & TUKIE.Value & "'"
            odbc.ExecuteSql5(Sql, -1)

            ' Logged only after both deletes succeed.
            cm.Log_Put(odbc, USERID.Value, TUKIS.Value, TUKIE.Value, HNM_INI.Value, "事業月報", "削除処理（一括）進行状況", "")

            MSG_STR.Value = "進行状況をクリアしました。"
            MSG_KBN.Value = "1"
        Catch ex As Exception
            MSG_STR.Value = "進行状況のクリア " & ex.Message
            MSG_KBN.Value = "1"
        Finally
            ' Cleanup runs whether or not the deletes succeeded.
            odbc.Dispose()
            odbc.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Dropping the saved selections means the next fresh load starts from the session defaults.
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Session.Remove("月報削除")
        Response.Redirect("補助MENU.aspx")
    End Sub

    ''' <summary>
    ''' Returns 1 when the delete actions must be hidden. It reads KLGET_YM from KLSYSLOCK for the
    ''' login prefecture and the HCD that KLUSER holds for this user, limited to rows with KLGET =
    ''' 1. For example, a lock month of 6 with a range of months 4–5 in the same year gives 1,
    ''' because 6 ≥ 4; a range of 7–8 gives 0.
    ''' </summary>
    Protected Function SysLock_Get() As Integer

        Dim OdbcKyo As New OdbcDbIf
        Dim fc_rder As OdbcDataReader = Nothing
        Dim sql As String = ""
        Dim sZenNG As String = ""
        Dim sStartNG As String = ""
        Dim sEndNG As String = ""

        SysLock_Get = 0
        '開始年月が有効かチェック
        If IsDate(SYM.Text & "/01") Then
            sStartNG = SYM.Text & "/01"
        End If
        '終了年月が有効かチェック
        If IsDate(EYM.Text & "/01") Then
            sEndNG = EYM.Text & "/01"
        End If

        Try
            OdbcKyo.ConnectKyo("klkyo", "kokuho", "kokuho", -1)
            '全体前処理済年月取得
            sql = ""
            sql = sql & " select"
            sql = sql & " KLGET_YM"
            sql = sql & " from KLSYSLOCK"
            sql = sql & " where KLGET = 1"
            sql = sql & "   and TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            ' Doubling single quotes keeps the user ID inside its SQL string literal.
            sql = sql & "   and HCD = (select HCD from KLUSER where ID = '" & Replace(guserid, "'", "''") & "')"
            sql = sql & ";"

            fc_rder = OdbcKyo.ExecuteSql2(sql, -1)
            ' Only the first returned row is read.
            If fc_rder.HasRows Then
                fc_rder.Read()
                If Not (IsDBNull(fc_rder.Item("KLGET_YM"))) Then
                    ' The lock month gets "/01" appended, so its value must read as a year and
                    ' month for the comparison below to happen.
                    sZenNG = fc_rder.Item("KLGET_YM") & "/01"
                Else
                    sZenNG = ""
                End If
                ' If the lock month or either end of the range is not a date, the result is 0, so
                ' an empty range field never hides the buttons.
                If Not (IsDate(sZenNG)) Or Not (IsDate(sStartNG)) Or Not (IsDate(sEndNG)) Then
                    SysLock_Get = 0
                Else
                    ' Locked when the lock month is on or after either end of the range.
                    If DateTime.Parse(sZenNG) >= DateTime.Parse(sStartNG) Or DateTime.Parse(sZenNG) >= DateTime.Parse(sEndNG) Then
                        SysLock_Get = 1
                    Else
                        SysLock_Get = 0
                    End If
                End If
            Else
                SysLock_Get = 0
            End If
        Catch ex As Exception
            ' Any failure while reading the lock table returns 1, which hides both action buttons.
            SysLock_Get = 1
        Finally
            ' The reader is disposed before the connection that produced it.
            If fc_rder IsNot Nothing Then fc_rder.Dispose()
            OdbcKyo.Dispose()
            OdbcKyo.Disconnect()
        End Try

    End Function

End Class
