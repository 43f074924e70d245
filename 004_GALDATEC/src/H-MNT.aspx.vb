' Maintains the 保険者マスタ rows for one TCD on a paged grid of twelve rows. On first load, the TCD
' from the session Param_Struct selects the rows, which are read into H_BUF, stored in
' Session("H-MNT") and drawn page by page by GAMEN_DISP. Each postback handler first calls
' GAMEN_HOZON to copy the twelve visible rows back into that session buffer, then changes the
' buffer (change page, insert, copy or delete rows) and redraws it. Saving runs GAMEN_HOZON, then
' CHK_RTN, which sets per-field marks in each row's eflg for GAMEN_DISP to paint red. Only when no
' mark is set does DT_UPDATE replace all of the TCD's rows in one transaction. Session("H-MNT") is
' the shared state, so it is cleared on entry, on leaving and after a successful save.
Imports System.Data.Odbc
Imports System.Web.UI.WebControls

Public Class clsHMNT
    Inherits System.Web.UI.Page

    ''保険者マスタ 
    Public Structure tag_HMST
        ''' <summary>
        ''' This field stays Nothing until Initialize runs, so every slot is initialized before
        ''' GAMEN_DISP reads the marks. Index 0 is never read.
        ''' </summary>
        Dim eflg() As Boolean

        Dim tcd As String '得意先コード
        Dim hcd As String '補助
        Dim hcd8 As String
        Dim parentcd As String
        ''' <summary>
        ''' Holds the DIVA dropdown index as text, "0" to "8" from the grid; for example, "3" is 村.
        ''' GAMEN_DISP sets SelectedIndex from it directly.
        ''' </summary>
        Dim div As String '区分
        ''' <summary>
        ''' Derived from div by CHK_RTN and written by DT_UPDATE; it has no grid control.
        ''' </summary>
        Dim divx As String
        ''' <summary>
        ''' Filled by HOKEN_READ, but DT_UPDATE writes the TNM label of the page instead of this
        ''' field.
        ''' </summary>
        Dim tnm As String '都道府県
        Dim hnm As String '保険者名
        Dim zip As String '郵便番号
        Dim add1 As String '住所1
        Dim add2 As String '住所2
        ''' <summary>
        ''' sel, sel2 and parentcd have no grid controls. They keep the values read by HOKEN_READ,
        ''' move with their row through shifts and copies, and are written back by DT_UPDATE.
        ''' </summary>
        Dim sel As String '請求先
        Dim sel2 As String
        Dim zkm As String '前期保険者
        Dim oldkbn As String
        Dim oldhcd As String
        Dim newhcd As String
        Dim koukbn As String '抗体分類

        ''' <summary>
        ''' Blanks the row and gives it a new 13-slot flag array with every mark False. The
        ''' row-shifting handlers rely on the new array to stop two rows sharing one after a
        ''' structure assignment.
        ''' </summary>
        Public Sub Initialize()
            ReDim eflg(12)
            tcd = ""                '得意先コード
            hcd = ""                '補助
            hcd8 = ""
            parentcd = ""
            div = ""                '区分
            divx = ""               '区分
            tnm = ""
            hnm = ""                '保険者名
            zip = ""                '郵便番号
            add1 = ""                '住所1
            add2 = ""                '住所2
            sel = ""                '請求先
            sel2 = ""
            zkm = ""                '前期保険者
            oldkbn = ""
            oldhcd = ""
            newhcd = ""
            koukbn = ""

        End Sub
    End Structure
    '///////////////////////////////////////////////////////////
    Dim guserid As String
    ''' <summary>
    ''' These g fields are filled from pm on the first load only. A new page object serves each
    ''' request, so on postbacks they hold default values, and the handlers read TCD_INI, TCD.Text
    ''' or the session instead.
    ''' </summary>
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String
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
    ''' Page_Load must set this from Session("Param") before MIENAI_SET_FIRST reads it. DT_UPDATE
    ''' sets it again from the session.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct
    Dim SKIP_FLG As Boolean = False

    ''' <summary>
    ''' Has 241 slots, indexes 0 to 240. Twenty pages of twelve rows reach indexes 0 to 239, so
    ''' index 240 is never drawn and only receives rows pushed down by shifts. Each handler refills
    ''' this field from Session("H-MNT"), and a change lasts only once it is written back there.
    ''' </summary>
    Public H_BUF() As tag_HMST

    '//////////////////////////////////////////
    ' ページロード
    '//////////////////////////////////////////

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' On first load any buffer left from an earlier visit is dropped, so the grid is rebuilt
        ' from the database.
        If Not IsPostBack Then              ' 初回ロード時

            '前画面セッションの消去
            Dim objKEEP As Object = CType(Session("H-MNT"), Object)
            If Not (objKEEP Is Nothing) Then
                Session.Remove("H-MNT")
            End If

            ' Without Param there is no TCD to load. Response.Redirect ends the request, so
            ' MIENAI_SET_FIRST is not reached.
            If Session("Param") Is Nothing Then
                Response.Redirect("../KLKYO/login.aspx?mode=timeout")
            Else
                pm = CType(Session("Param"), ClsCommon.Param_Struct)
            End If
            MIENAI_SET_FIRST()
            ' The onkeydown script cancels the browser's default action for the Enter key in the
            ' twelve NEWHCD boxes. A typed code reaches HNM_DSP through the NEWHCDnn_TextChanged
            ' handlers when a postback carries the changed value.
            NEWHCD01.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            NEWHCD02.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            NEWHCD03.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            NEWHCD04.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            NEWHCD05.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            NEWHCD06.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            NEWHCD07.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            NEWHCD08.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            NEWHCD09.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            NEWHCD10.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            NEWHCD11.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            NEWHCD12.Attributes.Add("onkeydown", "if (window.event.keyCode==13){ return false}")
            ' AutoPostBack makes each HCD edit post back at once, so the matching
            ' HCDnn_TextChanged handler can enable or disable that row's ZKM box straight away.
            HCD01.AutoPostBack = True
            HCD02.AutoPostBack = True
            HCD03.AutoPostBack = True
            HCD04.AutoPostBack = True
            HCD05.AutoPostBack = True
            HCD06.AutoPostBack = True
            HCD07.AutoPostBack = True
            HCD08.AutoPostBack = True
            HCD09.AutoPostBack = True
            HCD10.AutoPostBack = True
            HCD11.AutoPostBack = True
            HCD12.AutoPostBack = True
        Else                            ' ポストバック時
        End If
    End Sub


    ''' <summary>
    ''' First-load setup: copies the session parameters, fills the header, prepares the twelve grid
    ''' rows, then loads and draws page 1. Any exception, including those rethrown by HOKEN_READ and
    ''' GAMEN_DISP, is put in MSG_STR with MSG_KBN "1" instead of escaping the page.
    ''' </summary>
    Private Sub MIENAI_SET_FIRST()
        Dim I As Integer

        Try
            guserid = pm.guserid                        ' ユーザーID
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ   ' 都道府県
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ       ' 保険者
            gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                          ' 処理年月
            gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
            gdiv = pm.gdiv
            gmenu = pm.gmenu                            ' 呼出メニュー画面名
            gikbn1 = pm.gikbn1
            gikbn2 = pm.gikbn2
            gikbn3 = pm.gikbn3
            gskbn1 = pm.gskbn1
            gskbn2 = pm.gskbn2
            gskbn3 = pm.gskbn3


            ' Shows the code with two digits; for example, 7 becomes "07".
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00").ToUpper          ' 都道府県コード
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ, "")         ' 都道府県名
            ' NOW_PAGE and TCD_INI are hidden fields, so the page number and the code survive
            ' postbacks even though the page's own fields do not.
            NOW_PAGE.Value = "1"
            TCD_INI.Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ

            menu.Value = gmenu

            bodyid.Style("background-color") = "#F0F8F1"

            登録ボタン.OnClientClick = "return confirm('登録してもよろしいですか？');"
            行削除.OnClientClick = "return confirm('削除してもよろしいですか？');"
            SYS.Value = cm.Refer("運用環境", "SYSTEM", "", "")

            TCD.Attributes.Add("onfocus", "this.select();")

            ' Grid controls are found by a name prefix plus the row number in two digits; for
            ' example, row 5 gives HCD05, HNM05 and DIVA05. The same naming is used by every
            ' routine that walks the twelve rows.
            For I = 1 To 12             ' 各項目にonfocus追加
                Dim cd, nm, hcd8, zip, add1, add2, old, de As TextBox
                Dim dv As DropDownList
                cd = CType(Page.FindControl("HCD" & I.ToString("00")), TextBox)
                nm = CType(Page.FindControl("HNM" & I.ToString("00")), TextBox)
                hcd8 = CType(Page.FindControl("HCD8" & I.ToString("00")), TextBox)
                zip = CType(Page.FindControl("ZIP" & I.ToString("00")), TextBox)
                add1 = CType(Page.FindControl("ADD1" & I.ToString("00")), TextBox)
                add2 = CType(Page.FindControl("ADD2" & I.ToString("00")), TextBox)
                old = CType(Page.FindControl("OLDHCD" & I.ToString("00")), TextBox)
                de = CType(Page.FindControl("NEWHCD" & I.ToString("00")), TextBox)
                dv = CType(Page.FindControl("DIVA" & I.ToString("00")), DropDownList)

                cd.Attributes.Add("onfocus", "this.select();")
                nm.Attributes.Add("onfocus", "this.select();")
                hcd8.Attributes.Add("onfocus", "this.select();")
                zip.Attributes.Add("onfocus", "this.select();")
                add1.Attributes.Add("onfocus", "this.select();")
                add2.Attributes.Add("onfocus", "this.select();")
                old.Attributes.Add("onfocus", "this.select();")
                de.Attributes.Add("onfocus", "this.select();")
                ' Dropdown items are added only here, and on postbacks they come back through view
                ' state. Their order fixes the stored div value: index 0 is blank, 市 is 1, and so
                ' on up to 県庁・道庁 at 8.
                dv.ClearSelection()
                dv.Items.Add("")
                dv.Items.Add("市")
                dv.Items.Add("町")
                dv.Items.Add("村")
                dv.Items.Add("特別区")
                dv.Items.Add("医師組合")
                dv.Items.Add("一般業種組合")
                dv.Items.Add("建設関係組合")
                dv.Items.Add("県庁・道庁")
            Next


            ' HOKEN_READ must run before GAMEN_DISP, which draws nothing while Session("H-MNT") is
            ' empty.
            TCD.Focus()
            HOKEN_READ()
            GAMEN_DISP()

        Catch ex As Exception
            ' もしセッション変数が残っている場合

            Dim objKEEP As Object = CType(Session("H-MNT"), Object)
            If Not (objKEEP Is Nothing) Then
                Session.Remove("H-MNT")
            End If

            ' Shows the exception message, which for load errors starts with the name of the
            ' failing routine.
            MSG_STR.Value = ex.Message
            MSG_KBN.Value = "1"
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Reads every 保険者マスタ row for the code in TCD_INI, sorted by HCD, into H_BUF from index 0
    ''' upward, and stores the buffer in Session("H-MNT"). Errors are rethrown with the function
    ''' name in front, and Finally disconnects only if Connect succeeded.
    ''' </summary>
    Private Function HOKEN_READ() As Boolean
        Dim I As Integer = 0
        Dim sSQL As String = ""
        Dim rowCnt As Integer = 0
        Dim RD As Integer = 0
        Dim DB As New OdbcDbIf
        Dim DR As OdbcDataReader = Nothing
        Dim DbCon As Boolean = False
        HOKEN_READ = False

        Dim Ap As Integer
        ' Val turns the hidden field text into a number (for example, "07" gives 7), so the WHERE
        ' clause receives a bare integer.
        Ap = Val(TCD_INI.Value)
        Dim objKEEP As Object = CType(Session("H-MNT"), Object)
        If Not (objKEEP Is Nothing) Then
            Session.Remove("H-MNT")
        End If

        Try
            DB.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            DbCon = True

            ' All 241 slots are blanked first, so slots past the last row read hold empty strings
            ' rather than Nothing. The other routines test fields against "".
            ReDim H_BUF(240)
            For rowCnt = 0 To 240
                H_BUF(rowCnt).Initialize()
            Next

            sSQL = ""
            sSQL = sSQL & "SELECT * FROM 保険者マスタ"
            sSQL = sSQL & " WHERE TCD = " & Ap '得意先CD
            sSQL = sSQL & " ORDER BY HCD ASC"


            DR = DB.ExecuteSql2(sSQL, -1)

            ' With no matching rows nothing is stored, so Session("H-MNT") stays empty. The
            ' routines that need it then either return at once or report the missing session.
            If DR.HasRows Then
                RD = 0
                Do While DR.Read
                    With H_BUF(RD)

                        ' A NULL column is skipped, so the field keeps the empty string from
                        ' Initialize. A non-null value is converted to text; for example, an
                        ' integer hcd of 12 becomes "12".
                        If Not IsDBNull(DR("tcd")) Then .tcd = DR("tcd")
                        If Not IsDBNull(DR("hcd")) Then .hcd = DR("hcd")
                        If Not IsDBNull(DR("hcd8")) Then .hcd8 = DR("hcd8")
                        If Not IsDBNull(DR("parentcd")) Then .parentcd = DR("parentcd")
                        If Not IsDBNull(DR("div")) Then .div = DR("div")
                        If Not IsDBNull(DR("divx")) Then .divx = DR("divx")
                        If Not IsDBNull(DR("tnm")) Then .tnm = DR("tnm")
                        If Not IsDBNull(DR("hnm")) Then .hnm = DR("hnm")
                        If Not IsDBNull(DR("zip")) Then .zip = DR("zip")
                        If Not IsDBNull(DR("add1")) Then .add1 = DR("add1")
                        If Not IsDBNull(DR("add2")) Then .add2 = DR("add2")
                        If Not IsDBNull(DR("sel")) Then .sel = DR("sel")
                        If Not IsDBNull(DR("sel2")) Then .sel2 = DR("sel2")
                        If Not IsDBNull(DR("zkm")) Then .zkm = DR("zkm")
                        If Not IsDBNull(DR("oldkbn")) Then .oldkbn = DR("oldkbn")
                        If Not IsDBNull(DR("oldhcd")) Then .oldhcd = DR("oldhcd")
                        If Not IsDBNull(DR("newhcd")) Then .newhcd = DR("newhcd")
                        If Not IsDBNull(DR("koukbn")) Then .koukbn = DR("koukbn")

                        For I = 1 To 12
                            .eflg(I) = False
                        Next I
                    End With
                    RD = RD + 1
                Loop
                DR.Dispose()
                If RD > 0 Then
                    Session.Add("H-MNT", H_BUF)
                End If
            End If

            '    ＤＢ検索
        Catch ex As Exception
            ' MIENAI_SET_FIRST catches this and shows the message.
            Throw New Exception("HOKEN_READ " & ex.Message, ex)
        Finally
            If DbCon = True Then
                DB.Disconnect()
            End If
        End Try
        Exit Function

    End Function

    ''' <summary>
    ''' Draws the twelve buffer rows of the current page into the controls numbered 01 to 12,
    ''' colouring a field red when its eflg mark is set and white otherwise. Returns False without
    ''' touching the grid when there is no session buffer.
    ''' </summary>
    Private Function GAMEN_DISP() As Boolean
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim NowPage As Integer = 0
        GAMEN_DISP = False

        Try
            If Session("H-MNT") Is Nothing Then
                GAMEN_DISP = False
                Exit Function
            End If

            ReDim H_BUF(240)
            For I = 0 To 240
                H_BUF(I).Initialize()
            Next

            ' The session array replaces the blank one built just above.
            H_BUF = CType(Session("H-MNT"), tag_HMST())
            NowPage = Integer.Parse(NOW_PAGE.Value)
            頁.Text = NowPage.ToString()

            ' Page p covers indexes (p - 1) * 12 to (p - 1) * 12 + 11, while J counts the control
            ' suffix from 1. For example, page 3 shows indexes 24 to 35 in rows 01 to 12.
            For I = (NowPage - 1) * 12 To ((NowPage - 1) * 12) + 11
                J = J + 1
                Dim cd, nm, hcd8, zip, add1, add2, old, de As TextBox
                Dim hcdValue As Integer
                With H_BUF(I)
                    cd = CType(Page.FindControl("HCD" & J.ToString("00")), TextBox)
                    If .hcd <> "" Then
                        ' A numeric code is shown with three digits, so "7" becomes "007". Text
                        ' that is not an integer is shown unchanged, together with its red mark
                        ' from CHK_RTN.
                        If Integer.TryParse(.hcd, hcdValue) Then
                            cd.Text = Val(.hcd).ToString("000")
                        Else
                            cd.Text = .hcd
                        End If
                    Else
                        cd.Text = ""
                    End If

                    If .eflg(1) Then
                        cd.Style.Item("background-color") = "red"
                    Else
                        cd.Style.Item("background-color") = "#FFFFFF"
                    End If

                    nm = CType(Page.FindControl("HNM" & J.ToString("00")), TextBox)
                    If .hnm <> "" Then
                        nm.Text = .hnm
                    Else
                        nm.Text = ""
                    End If

                    If .eflg(2) Then
                        nm.Style.Item("background-color") = "red"
                    Else
                        nm.Style.Item("background-color") = "#FFFFFF"
                    End If

                    Dim dv As DropDownList = CType(Page.FindControl("DIVA" & J.ToString("00")), DropDownList)

                    If .div <> "" Then
                        ' div is the stored dropdown index, so "4" selects 特別区. A value outside 0
                        ' to 8 makes this assignment throw, and the error is rethrown by the Catch
                        ' below.
                        dv.SelectedIndex = Val(.div)
                    Else
                        dv.SelectedIndex = 0
                    End If

                    If .eflg(3) Then
                        dv.Style.Item("background-color") = "red"
                    Else
                        dv.Style.Item("background-color") = "#FFFFFF"
                    End If

                    Dim Zkm As CheckBox = CType(Page.FindControl("ZKM" & J.ToString("00")), CheckBox)
                    ' A checkbox column counts as ticked for any text other than "0" and empty.
                    ' oldkbn and koukbn use the same rule.
                    If .zkm <> "0" And .zkm <> "" Then
                        Zkm.Checked = True
                    Else
                        Zkm.Checked = False
                    End If

                    If .eflg(4) Then
                        Zkm.Style.Item("background-color") = "red"
                    Else
                        Zkm.Style.Item("background-color") = "#FFFFFF"
                    End If
                    ' ZKM is editable only for a non-empty code that validateZkmCheckBoxEnable
                    ' accepts. The HCDnn_TextChanged handlers run the same test when a code is
                    ' typed.
                    Zkm.Enabled = False
                    If String.IsNullOrEmpty(.hcd) = False Then
                        Zkm.Enabled = validateZkmCheckBoxEnable(.hcd)
                    End If

                    hcd8 = CType(Page.FindControl("HCD8" & J.ToString("00")), TextBox)
                    If .hcd8 <> "" Then
                        hcd8.Text = .hcd8
                    Else
                        hcd8.Text = ""
                    End If

                    If .eflg(5) Then
                        hcd8.Style.Item("background-color") = "red"
                    Else
                        hcd8.Style.Item("background-color") = "#FFFFFF"
                    End If

                    zip = CType(Page.FindControl("ZIP" & J.ToString("00")), TextBox)
                    If .zip <> "" Then
                        zip.Text = .zip
                    Else
                        zip.Text = ""
                    End If

                    If .eflg(6) Then
                        zip.Style.Item("background-color") = "red"
                    Else
                        zip.Style.Item("background-color") = "#FFFFFF"
                    End If

                    add1 = CType(Page.FindControl("ADD1" & J.ToString("00")), TextBox)
                    If .add1 <> "" Then
                        add1.Text = .add1
                    Else
                        add1.Text = ""
                    End If

                    If .eflg(7) Then
                        add1.Style.Item("background-color") = "red"
                    Else
                        add1.Style.Item("background-color") = "#FFFFFF"
                    End If

                    add2 = CType(Page.FindControl("ADD2" & J.ToString("00")), TextBox)
                    If .add2 <> "" Then
                        add2.Text = .add2
                    Else
                        add2.Text = ""
                    End If

                    If .eflg(8) Then
                        add2.Style.Item("background-color") = "red"
                    Else
                        add2.Style.Item("background-color") = "#FFFFFF"
                    End If

                    Dim oldkbn As CheckBox = CType(Page.FindControl("OLDKBN" & J.ToString("00")), CheckBox)
                    If .oldkbn <> "0" And .oldkbn <> "" Then
                        oldkbn.Checked = True
                    Else
                        oldkbn.Checked = False
                    End If

                    If .eflg(9) Then
                        oldkbn.Style.Item("background-color") = "red"
                    Else
                        oldkbn.Style.Item("background-color") = "#FFFFFF"
                    End If

                    old = CType(Page.FindControl("OLDHCD" & J.ToString("00")), TextBox)
                    ' An oldhcd or newhcd of "0" is shown as an empty box. GAMEN_HOZON then saves
                    ' it as empty, and DT_UPDATE writes that as null.
                    If .oldhcd <> "0" And .oldhcd <> "" Then
                        If Integer.TryParse(.oldhcd, hcdValue) Then
                            old.Text = Val(.oldhcd).ToString("000")
                        Else
                            old.Text = .oldhcd
                        End If

                    Else
                        old.Text = ""
                    End If

                    If .eflg(10) Then
                        old.Style.Item("background-color") = "red"
                    Else
                        old.Style.Item("background-color") = "#FFFFFF"
                    End If

                    de = CType(Page.FindControl("NEWHCD" & J.ToString("00")), TextBox)
                    If .newhcd <> "0" And .newhcd <> "" Then
                        If Integer.TryParse(.newhcd, hcdValue) Then
                            de.Text = Val(.newhcd).ToString("000")
                        Else
                            de.Text = .newhcd
                        End If
                    Else
                        de.Text = ""
                    End If

                    If .eflg(11) Then
                        de.Style.Item("background-color") = "red"
                    Else
                        de.Style.Item("background-color") = "#FFFFFF"
                    End If

                    Dim koukbn As CheckBox = CType(Page.FindControl("KOUKBN" & J.ToString("00")), CheckBox)
                    If .koukbn <> "0" And .koukbn <> "" Then
                        koukbn.Checked = True
                    Else
                        koukbn.Checked = False
                    End If

                    If .eflg(12) Then
                        koukbn.Style.Item("background-color") = "red"
                    Else
                        koukbn.Style.Item("background-color") = "#FFFFFF"
                    End If

                End With
            Next I

            '   画面表示へ

            GAMEN_DISP = True
        Catch ex As Exception
            ' The routine name is prefixed so the caller's message shows where the failure
            ' happened.
            Throw New Exception("GAMEN_DISP" & ex.Message, ex)
        Finally
        End Try
        Exit Function

    End Function

    ''' <summary>
    ''' Copies the twelve visible rows back into the session buffer, overwriting only the fields the
    ''' grid shows. parentcd, sel, sel2, tnm, divx and eflg keep their earlier values. It must run
    ''' before any handler moves rows or changes page, or edits on the current page are lost.
    ''' </summary>
    Private Function GAMEN_HOZON() As Boolean
        Dim I As Integer = 0
        Dim J As Integer = 0

        GAMEN_HOZON = False
        Dim Zkoukbn As CheckBox
        Dim dv As DropDownList

        Try
            If Session("H-MNT") Is Nothing Then
                GAMEN_HOZON = False
                Exit Function
            End If

            ReDim H_BUF(240)
            For I = 0 To 240
                H_BUF(I).Initialize()
            Next

            H_BUF = CType(Session("H-MNT"), tag_HMST())

            Dim NowPage As Integer = Integer.Parse(NOW_PAGE.Value)

            For I = (NowPage - 1) * 12 To ((NowPage - 1) * 12) + 11
                J = J + 1
                Dim CD, NM, hcd8, zip, add1, add2, old, de As TextBox

                With H_BUF(I)
                    CD = CType(Page.FindControl("HCD" & J.ToString("00")), TextBox)
                    If CD.Text <> "" Then
                        .hcd = CD.Text
                    Else
                        .hcd = ""
                    End If

                    NM = CType(Page.FindControl("HNM" & J.ToString("00")), TextBox)
                    .hnm = NM.Text
                    dv = CType(Page.FindControl("DIVA" & J.ToString("00")), DropDownList)

                    ' Index 0 is the blank item and is stored as empty. Other indexes are stored
                    ' as their number in text; for example, 医師組合 at index 5 becomes "5".
                    If dv.SelectedIndex > 0 Then
                        .div = dv.SelectedIndex
                    Else
                        .div = ""
                    End If

                    Zkoukbn = CType(Page.FindControl("ZKM" & J.ToString("00")), CheckBox)
                    ' Checkboxes are stored as "1" or empty, so a "0" read from the database
                    ' becomes empty once its page has been saved.
                    If Zkoukbn.Checked Then
                        .zkm = "1"
                    Else
                        .zkm = ""
                    End If

                    hcd8 = CType(Page.FindControl("HCD8" & J.ToString("00")), TextBox)
                    If hcd8.Text <> "" Then
                        .hcd8 = hcd8.Text
                    Else
                        .hcd8 = ""
                    End If


                    zip = CType(Page.FindControl("ZIP" & J.ToString("00")), TextBox)
                    .zip = zip.Text

                    add1 = CType(Page.FindControl("ADD1" & J.ToString("00")), TextBox)
                    .add1 = add1.Text

                    add2 = CType(Page.FindControl("ADD2" & J.ToString("00")), TextBox)
                    .add2 = add2.Text

                    Dim oldKbn As CheckBox = CType(Page.FindControl("OLDKBN" & J.ToString("00")), CheckBox)
                    If oldKbn.Checked Then
                        .oldkbn = "1"
                    Else
                        .oldkbn = ""
                    End If

                    old = CType(Page.FindControl("OLDHCD" & J.ToString("00")), TextBox)

                    If old.Text <> "" Then
                        .oldhcd = old.Text
                    Else
                        .oldhcd = ""
                    End If

                    de = CType(Page.FindControl("NEWHCD" & J.ToString("00")), TextBox)
                    If de.Text <> "" Then
                        .newhcd = de.Text
                    Else
                        .newhcd = ""
                    End If

                    Dim koukbn As CheckBox = CType(Page.FindControl("KOUKBN" & J.ToString("00")), CheckBox)
                    If koukbn.Checked Then
                        .koukbn = "1"
                    Else
                        .koukbn = ""
                    End If
                End With

            Next I

            ' Writing back to the session makes the page's edits count. GAMEN_HOZON also leaves
            ' the page field H_BUF holding this array, so callers that go on using H_BUF see the
            ' saved rows.
            Dim objKEEP As Object = CType(Session("H-MNT"), Object)
            If Not (objKEEP Is Nothing) Then
                Session.Remove("H-MNT")
            End If
            Session.Add("H-MNT", H_BUF)

            GAMEN_HOZON = True

        Catch ex As Exception
            Throw New Exception("GAMEN_HOZON" & ex.Message, ex)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Checks all 241 buffer rows, not just the visible page, filling each row's marks and divx. It
    ''' writes the buffer back to the session even when errors are found, so GAMEN_DISP can show the
    ''' red marks. Returns True only when no mark was set; otherwise MSG_STR gets a message and the
    ''' result is False.
    ''' </summary>
    Private Function CHK_RTN() As Boolean
        Dim I As Integer = 0
        Dim J As Integer = 0
        ' K(1) to K(12) record which fields of the current row hold a value; the higher slots are
        ' not used.
        Dim K(20) As Integer
        Dim L As Integer = 0
        Dim er As Boolean = False
        Dim hcdValue As Integer
        CHK_RTN = False

        If Session("H-MNT") Is Nothing Then
            MSG_STR.Value = "Session無し チェック出来ませんでした。"
            MSG_KBN.Value = "1"
            CHK_RTN = False
            Exit Function
        End If

        ReDim H_BUF(240)
        For I = 0 To 240
            H_BUF(I).Initialize()
            ReDim H_BUF(I).eflg(11)
        Next

        H_BUF = CType(Session("H-MNT"), tag_HMST())

        Try
            For I = 0 To 240
                With H_BUF(I)
                    For J = 1 To 12
                        K(J) = 0
                    Next J
                    '未入力クリア
                    If .hcd <> "" Then K(1) = 1

                    If .hnm <> "" Then K(2) = 1

                    ' For div, zkm, hcd8, oldkbn and koukbn, "0" counts the same as no value.
                    If .div <> "" And .div <> "0" Then K(3) = 1

                    If .zkm <> "" And .zkm <> "0" Then K(4) = 1

                    If .hcd8 <> "" And .hcd8 <> "0" Then K(5) = 1

                    If .zip <> "" Then K(6) = 1

                    If .add1 <> "" Then K(7) = 1

                    If .add2 <> "" Then K(8) = 1

                    If .oldkbn <> "" And .oldkbn <> "0" Then K(9) = 1

                    If .oldhcd <> "" Then K(10) = 1

                    If .newhcd <> "" Then K(11) = 1

                    If .koukbn <> "" And .koukbn <> "0" Then K(12) = 1

                    'データセット

                    Select Case .div
                        ' divx groups the div index: 1 to 4 give "1", 5 to 7 give "2", 8 gives "3"
                        ' and 9 gives "4". For example, div "6" (一般業種組合) gives "2". Any other
                        ' value leaves divx as it was.
                        Case 1, 2, 3, 4
                            .divx = "1"
                        Case 5, 6, 7
                            .divx = "2"
                        Case 8
                            .divx = "3"
                        Case 9
                            .divx = "4"
                    End Select

                    'エラー
                    L = 0
                    ' L counts the filled fields among the first eleven, so a row with only koukbn
                    ' ticked is not treated as used. The eleven marks are cleared first so marks
                    ' from an earlier check do not linger.
                    For J = 1 To 11
                        L = L + K(J)
                        .eflg(J) = False
                    Next
                    '未入力チェック
                    If L > 0 Then
                        ' Only used rows are checked, so wholly blank rows pass. Example: a row
                        ' with only hnm filled has L = 1 and gets marks for the missing hcd and
                        ' div.
                        If K(1) = 0 Then
                            .eflg(1) = True 'エラーフラグ
                            er = True
                        End If

                        If K(1) = 1 Then
                            ' The code must be an integer and measure at most 3 by modString.LenB.
                            ' "123" passes, while "1234" and "12a" are marked.
                            If modString.LenB(.hcd) > 3 Then
                                .eflg(1) = True 'エラーフラグ
                                er = True
                            End If
                            If Integer.TryParse(.hcd, hcdValue) = False Then
                                .eflg(1) = True 'エラーフラグ
                                er = True
                            End If
                        End If

                        If K(2) = 0 Then
                            .eflg(2) = True 'エラーフラグ
                            er = True
                        End If

                        If K(2) = 1 Then
                            If modString.LenB(.hnm) > 20 Then
                                .eflg(2) = True 'エラーフラグ
                                er = True
                            End If
                        End If

                        ' div is required. zkm, oldkbn and koukbn have no check, so eflg(4),
                        ' eflg(9) and eflg(12) are not set here.
                        If K(3) = 0 Then
                            .eflg(3) = True 'エラーフラグ
                            er = True
                        End If

                        If K(5) = 1 Then
                            ' When given, hcd8 must be an integer with a modString.LenB of at most
                            ' 8. zip, add1 and add2 have only the length limits 8, 30 and 30.
                            If modString.LenB(.hcd8) > 8 Then
                                .eflg(5) = True 'エラーフラグ
                                er = True
                            End If
                            If Integer.TryParse(.hcd8, hcdValue) = False Then
                                .eflg(5) = True 'エラーフラグ
                                er = True
                            End If
                        End If

                        If K(6) = 1 Then
                            If modString.LenB(.zip) > 8 Then
                                .eflg(6) = True 'エラーフラグ
                                er = True
                            End If
                        End If

                        If K(7) = 1 Then
                            If modString.LenB(.add1) > 30 Then
                                .eflg(7) = True 'エラーフラグ
                                er = True
                            End If
                        End If

                        If K(8) = 1 Then
                            If modString.LenB(.add2) > 30 Then
                                .eflg(8) = True 'エラーフラグ
                                er = True
                            End If
                        End If

                        ' oldhcd and newhcd follow the same rules as hcd but are optional.
                        If K(10) = 1 Then
                            If Integer.TryParse(.oldhcd, hcdValue) = False Then
                                .eflg(10) = True 'エラーフラグ
                                er = True
                            End If
                            If modString.LenB(.oldhcd) > 3 Then
                                .eflg(10) = True 'エラーフラグ
                                er = True
                            End If

                        End If

                        If K(11) = 1 Then
                            If Integer.TryParse(.newhcd, hcdValue) = False Then
                                .eflg(11) = True 'エラーフラグ
                                er = True
                            End If
                            If modString.LenB(.newhcd) > 3 Then
                                .eflg(11) = True 'エラーフラグ
                                er = True
                            End If

                        End If
                    End If

                End With
            Next I

            ' The buffer is stored with its new marks and divx values whether or not errors were
            ' found. DT_UPDATE needs the divx values, and GAMEN_DISP needs the marks.
            Session.Remove("H-MNT")
            Session.Add("H-MNT", H_BUF)

            If er = False Then
                CHK_RTN = True
                Exit Function
            Else
                MSG_STR.Value = "入力内容に誤りがあります。"
                MSG_KBN.Value = "1"
            End If

        Catch ex As Exception
            MSG_STR.Value = "データチェックに失敗しました。" & vbCrLf & ex.Message
            MSG_KBN.Value = "1"
        End Try

    End Function


    ''' <summary>
    ''' Replaces all 保険者マスタ rows of the code with the buffer: it deletes every row for the code,
    ''' then inserts each buffer row that has an hcd, in buffer order. Rows without an hcd are
    ''' dropped. An exception rolls back the transaction and the error is put in MSG_STR. Finally
    ''' disconnects only if Connect succeeded.
    ''' </summary>
    Private Function DT_UPDATE() As Boolean
        '今回分
        Dim I As Integer = 0
        Dim SQL As String = ""
        Dim DB As New OdbcDbIf
        Dim DbCon As Boolean = False
        Dim InTrns As Boolean = False
        Dim iAP As Integer = 0

        DT_UPDATE = False

        If Session("H-MNT") Is Nothing Then
            MSG_STR.Value = "Session無し 登録出来ませんでした。"
            MSG_KBN.Value = "1"
            DT_UPDATE = False
            Exit Function
        End If

        If Session("Param") Is Nothing Then
            MSG_STR.Value = "Session無し 登録出来ませんでした。"
            MSG_KBN.Value = "1"
            DT_UPDATE = False
            Exit Function
        End If

        '得意先コードセット
        pm = CType(Session("Param"), ClsCommon.Param_Struct)
        ' The code comes from the session Param_Struct, the same source Page_Load used to fill
        ' TCD_INI.
        iAP = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ

        Try

            DB.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            DbCon = True
            ReDim H_BUF(240)

            For I = 0 To 240
                H_BUF(I).Initialize()
            Next
            H_BUF = CType(Session("H-MNT"), tag_HMST())

            ' The delete and all inserts share this transaction, so an exception after the delete
            ' rolls the code's rows back to how they were.
            DB.BeginTransaction()
            InTrns = True

            ''   Ａ　現在の補助ﾃﾞｰﾀを削除
            SQL = ""
            SQL = SQL & "DELETE FROM 保険者マスタ"
            SQL = SQL & " WHERE TCD = " & iAP
            ' The delete count is not checked, because zero rows deleted is normal for a code that
            ' had no rows.
            DB.ExecuteSql5(SQL, -1)

            For I = 0 To 240
                With H_BUF(I)
                    ' hcd alone decides whether a row is written. CHK_RTN has already required an
                    ' integer hcd on any row with an hcd.
                    If .hcd <> "" Then
                        SQL = ""
                        SQL = SQL & " INSERT INTO 保険者マスタ("
                        SQL = SQL & "tcd,hcd,hcd8,parentcd,div,divx,tnm,hnm,zip,add1,add2,sel,sel2,zkm,oldkbn,oldhcd,newhcd,koukbn"
                        SQL = SQL & ") VALUES ("
                        SQL = SQL & iAP
                        ' Integer.Parse turns "007" into 7, so the stored code has no leading
                        ' zeros. Text that does not parse throws, and the Catch rolls back.
                        SQL = SQL & "," & Integer.Parse(.hcd)

                        ' Empty optional codes (hcd8, parentcd, oldhcd, newhcd) are written as
                        ' null. Empty div, divx, sel, sel2, zkm, oldkbn and koukbn are written as
                        ' 0.
                        If .hcd8 <> "" Then
                            SQL = SQL & "," & Integer.Parse(.hcd8)
                        Else
                            SQL = SQL & ",null"
                        End If

                        If .parentcd <> "" Then
                            SQL = SQL & "," & Integer.Parse(.parentcd)
                        Else
                            SQL = SQL & ",null"
                        End If

                        If .div <> "" Then
                            SQL = SQL & "," & Integer.Parse(.div)
                        Else
                            SQL = SQL & ",0"
                        End If

                        If .divx <> "" Then
                            SQL = SQL & "," & Integer.Parse(.divx)
                        Else
                            SQL = SQL & ",0"
                        End If

                        ' Every row gets the TNM label from the page as its tnm, not the tnm read
                        ' into the row.
                        SQL = SQL & ",'" & cm.SanitizeSQL(TNM.Text) & "'"
                        SQL = SQL & ",'" & cm.SanitizeSQL(.hnm) & "'"
                        SQL = SQL & ",'" & cm.SanitizeSQL(.zip) & "'"
                        SQL = SQL & ",'" & cm.SanitizeSQL(.add1) & "'"
                        SQL = SQL & ",'" & cm.SanitizeSQL(.add2) & "'"

                        If .sel <> "" Then
                            SQL = SQL & "," & Integer.Parse(.sel)
                        Else
                            SQL = SQL & ",0"
                        End If

                        If .sel2 <> "" Then
                            SQL = SQL & "," & Integer.Parse(.sel2)
                        Else
                            SQL = SQL & ",0"
                        End If
                        If .zkm <> "" Then
                            SQL = SQL & "," & Integer.Parse(.zkm)
                        Else
                            SQL = SQL & ",0"
                        End If

                        If .oldkbn <> "" Then
                            SQL = SQL & "," & Integer.Parse(.oldkbn)
                        Else
                            SQL = SQL & ",0"
                        End If

                        If .oldhcd <> "" Then
                            SQL = SQL & "," & Integer.Parse(.oldhcd)
                        Else
                            SQL = SQL & ",null"
                        End If

                        If .newhcd <> "" Then
                            SQL = SQL & "," & Integer.Parse(.newhcd)
                        Else
                            SQL = SQL & ",null"
                        End If

                        If .koukbn <> "" Then
                            SQL = SQL & "," & Integer.Parse(.koukbn)
                        Else
                            SQL = SQL & ",0"
                        End If

                        SQL = SQL & ")"
                        ' A result of 0 from ExecuteSql5 is taken as a failed insert: the message
                        ' is set and the function returns False.
                        If DB.ExecuteSql5(SQL, -1) = 0 Then
                            MSG_STR.Value = "データ登録に失敗しました。(INSERT)"
                            MSG_KBN.Value = "1"
                            DT_UPDATE = False
                            Exit Function
                        End If

                    End If
                End With
            Next I

            DB.CommitTransaction()
            InTrns = False
            DT_UPDATE = True
            Exit Function

        Catch ex As Exception
            ' InTrns prevents a rollback from being attempted before BeginTransaction has run or
            ' after the commit.
            If InTrns = True Then
                DB.RollbackTransaction()
            End If
            MSG_STR.Value = "データ登録に失敗しました。" & vbCrLf & ex.Message
            MSG_KBN.Value = "1"
            DT_UPDATE = False
            Exit Function
        Finally
            If DbCon = True Then
                DB.Disconnect()
            End If
        End Try
    End Function


    '登録ボタン
    '******************************************************
    Protected Sub 登録ボタン_Click(sender As Object, e As EventArgs) Handles 登録ボタン.Click

        ' Saving runs in this order: grid to buffer, check all rows, write to the database. On
        ' success the buffer is dropped and the menu opens. When the check fails, the page is
        ' redrawn to show the red marks; when DT_UPDATE fails, only its message is set.
        GAMEN_HOZON()
        If CHK_RTN() = True Then
            If DT_UPDATE() = True Then
                Dim obj As Object = CType(Session("H-MNT"), Object)
                If Not (obj Is Nothing) Then
                    Session.Remove("H-MNT")
                End If
                Response.Redirect("補助MENU.aspx")
            End If
        Else
            GAMEN_DISP()
        End If

    End Sub

    ''' <summary>
    ''' Leaves without saving. The session buffer is dropped, so the next visit reloads from the
    ''' database.
    ''' </summary>
    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        Dim obj As Object = CType(Session("H-MNT"), Object)
        If Not (obj Is Nothing) Then
            Session.Remove("H-MNT")
        End If
        Response.Redirect("補助MENU.aspx")
    End Sub

    ''' <summary>
    ''' Saves the current page, clears the twelve DEL ticks, then draws the previous page. The ticks
    ''' are position-based, so clearing them stops them from carrying over onto the new page's rows.
    ''' Nothing happens on page 1.
    ''' </summary>
    Protected Sub 前頁_Click(sender As Object, e As EventArgs) Handles 前頁.Click
        If Integer.Parse(NOW_PAGE.Value) <= 1 Then
            Exit Sub
        End If

        GAMEN_HOZON()

        '' チェックボックスを未選択の状態にする
        For I As Integer = 1 To 12
            Dim DEL As CheckBox
            DEL = CType(Page.FindControl("DEL" & I.ToString("00")), CheckBox)
            DEL.Checked = False
        Next

        '' カレントページを１ページ減らす
        NOW_PAGE.Value = (Integer.Parse(NOW_PAGE.Value) - 1).ToString()
        GAMEN_DISP()
    End Sub

    Protected Sub 次頁_Click(sender As Object, e As EventArgs) Handles 次頁.Click
        ' Page 20 is the last one; its rows are indexes 228 to 239, the highest the grid can show.
        If Integer.Parse(NOW_PAGE.Value) >= 20 Then
            Exit Sub
        End If

        GAMEN_HOZON()

        '' チェックボックスを未選択の状態にする
        For I As Integer = 1 To 12
            Dim DEL As CheckBox
            DEL = CType(Page.FindControl("DEL" & I.ToString("00")), CheckBox)
            DEL.Checked = False
        Next

        '' カレントページを１ページ増やす
        NOW_PAGE.Value = (Integer.Parse(NOW_PAGE.Value) + 1).ToString()
        GAMEN_DISP()
    End Sub

    ''' <summary>
    ''' Inserts a blank row above the first ticked DEL row on the page, pushing that row and every
    ''' row below it down by one. Only the first ticked row is handled, because Exit Sub ends the
    ''' handler after it.
    ''' </summary>
    Protected Sub 行挿入_Click(sender As Object, e As EventArgs) Handles 行挿入.Click
        Dim I As Integer = 0
        Dim J As Integer = 0

        Dim K As Integer = 0
        Dim M As Integer = 0

        Dim hantei As Integer = 0

        If Session("H-MNT") Is Nothing Then
            Exit Sub
        End If

        ReDim H_BUF(240)
        For I = 0 To 240
            H_BUF(I).Initialize()
        Next

        H_BUF = CType(Session("H-MNT"), tag_HMST())

        '' 画面の内容をH_BUFに格納
        GAMEN_HOZON()

        ' GAMEN_HOZON has refilled H_BUF from the grid, so the scan below includes edits not yet
        ' saved.
        For I = 1 To 12
            Dim DEL As CheckBox
            DEL = CType(Page.FindControl("DEL" & I.ToString("00")), CheckBox)

            '' チェックされている行見つけた
            If DEL.Checked = True Then

                '' 最終行から上に向かって"スペースでない"行を捜す
                For J = 239 To I Step -1
                    ' hantei becomes 1 at the last row, scanning up from 239, that has any field
                    ' filled. The shift only needs to move rows down to that one.
                    If H_BUF(J).hcd <> "" Then hantei = 1
                    If H_BUF(J).hnm <> "" Then hantei = 1
                    If H_BUF(J).div <> "" Then hantei = 1
                    If H_BUF(J).zkm <> "" Then hantei = 1
                    If H_BUF(J).hcd8 <> "" Then hantei = 1
                    If H_BUF(J).zip <> "" Then hantei = 1
                    If H_BUF(J).add1 <> "" Then hantei = 1
                    If H_BUF(J).add2 <> "" Then hantei = 1
                    If H_BUF(J).oldkbn <> "" Then hantei = 1
                    If H_BUF(J).oldhcd <> "" Then hantei = 1
                    If H_BUF(J).newhcd <> "" Then hantei = 1
                    If H_BUF(J).koukbn <> "" Then hantei = 1


                    '' 見つけた行がスペースでない行
                    If hantei = 1 Then

                        '最終行が使用中ならエラー
                        If J = 239 Then
                            ' Index 239 is the last row the grid can show. If it is in use, a
                            ' shift would push it to index 240, which no page draws, so the insert
                            ' is refused.
                            MSG_STR.Value = "行挿入できません。"
                            MSG_KBN.Value = "1"
                            Exit Sub
                        End If

                        '' 挿入場所を計算
                        M = (Integer.Parse(NOW_PAGE.Value) - 1) * 12 + I - 2

                        '' 挿入場所から見つけた行まで全て一行ずつ下げる
                        For K = J + 1 To M + 2 Step -1
                            ' M + 1 is the buffer index of ticked row I, that is (page - 1) * 12 +
                            ' I - 1. Example: page 2, row 3 gives M = 13, so rows 14 to J move to
                            ' 15 to J + 1. The loop counts down so no row is overwritten before it
                            ' is copied.
                            H_BUF(K) = H_BUF(K - 1)
                        Next

                        '' 挿入場所にスペースの行を作る
                        H_BUF(M + 1).Initialize()

                        ' Index M + 1 was blanked just above, and Initialize gave it its own flag
                        ' array instead of the one it shared with the row moved below it. The tick
                        ' is then removed, and the buffer is stored and redrawn.
                        DEL.Checked = False

                        Session.Remove("H-MNT")
                        '' 書き戻し
                        Session.Add("H-MNT", H_BUF)
                        GAMEN_DISP()
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Duplicates the first ticked row. The rows from it downward shift by one as in 行挿入, and the
    ''' copy goes directly below the original. The same last-row limit at index 239 applies.
    ''' </summary>
    Protected Sub 行複写_Click(sender As Object, e As EventArgs) Handles 行複写.Click
        Dim I As Integer = 0
        Dim J As Integer = 0

        Dim K As Integer = 0
        Dim M As Integer = 0

        Dim hantei As Integer = 0
        If Session("H-MNT") Is Nothing Then
            Exit Sub
        End If

        ReDim H_BUF(240)
        For I = 0 To 240
            H_BUF(I).Initialize()
        Next

        H_BUF = CType(Session("H-MNT"), tag_HMST())

        GAMEN_HOZON()

        For I = 1 To 12
            Dim DEL As CheckBox = CType(Page.FindControl("DEL" & I.ToString("00")), CheckBox)

            If DEL.Checked = True Then
                For J = 239 To I Step -1
                    If H_BUF(J).hcd <> "" Then hantei = 1
                    If H_BUF(J).hnm <> "" Then hantei = 1
                    If H_BUF(J).div <> "" Then hantei = 1
                    If H_BUF(J).zkm <> "" Then hantei = 1
                    If H_BUF(J).hcd8 <> "" Then hantei = 1
                    If H_BUF(J).zip <> "" Then hantei = 1
                    If H_BUF(J).add1 <> "" Then hantei = 1
                    If H_BUF(J).add2 <> "" Then hantei = 1
                    If H_BUF(J).oldkbn <> "" Then hantei = 1
                    If H_BUF(J).oldhcd <> "" Then hantei = 1
                    If H_BUF(J).newhcd <> "" Then hantei = 1
                    If H_BUF(J).koukbn <> "" Then hantei = 1


                    If hantei = 1 Then

                        If J = 239 Then
                            MSG_STR.Value = "行複写できません。"
                            MSG_KBN.Value = "1"
                            Exit Sub
                        End If

                        ' Uses the same index rule as 行挿入: M + 1 is the ticked row and M + 2
                        ' receives the copy. Example: page 1, row 1 gives M = -1, so the original
                        ' stays at index 0 and the copy goes to index 1.
                        M = (Integer.Parse(NOW_PAGE.Value) - 1) * 12 + I - 2

                        For K = J + 1 To M + 2 Step -1
                            H_BUF(K) = H_BUF(K - 1)
                        Next

                        H_BUF(M + 2).Initialize()
                        ' Structure assignment copies the fields. The copy then gets its own
                        ' eflg array so the two rows keep separate marks.
                        H_BUF(M + 2) = H_BUF(M + 1)
                        H_BUF(M + 2).eflg = CType(H_BUF(M + 1).eflg.Clone(), Boolean())

                        DEL.Checked = False

                        Session.Remove("H-MNT")

                        Session.Add("H-MNT", H_BUF)
                        GAMEN_DISP()
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes every ticked row on the page, moving all rows below each one up by one; index 240
    ''' ends up blank. The delete confirmation is attached on the client in MIENAI_SET_FIRST.
    ''' </summary>
    Protected Sub 行削除_Click(sender As Object, e As EventArgs) Handles 行削除.Click
        Dim I As Integer = 0
        Dim J As Integer = 0


        If Session("H-MNT") Is Nothing Then
            Exit Sub
        End If

        ReDim H_BUF(240)
        For I = 0 To 240
            H_BUF(I).Initialize()
        Next

        H_BUF = CType(Session("H-MNT"), tag_HMST())

        GAMEN_HOZON()

        Dim K As Integer = 1

        For I = 1 To 12
            Dim DEL As CheckBox = CType(Page.FindControl("DEL" & I.ToString("00")), CheckBox)

            If DEL.Checked = True Then
                ' Example on page 1 with rows 2 and 3 ticked: row 1 moves K to 2. Row 2 deletes
                ' index 1, and the old index 2 moves up to 1. K stays 2, so row 3 deletes index 1
                ' again, which now holds the old row 3.
                For J = (Integer.Parse(NOW_PAGE.Value) - 1) * 12 + K - 2 + 1 To 239
                    H_BUF(J) = H_BUF(J + 1)
                    ' Blanking J + 1 after each move gives it a new flag array, so no two rows
                    ' share one.
                    H_BUF(J + 1).Initialize()
                Next
                K = K - 1
            End If
            K = K + 1
        Next

        ' All ticks are cleared because the rows under them have moved.
        For L As Integer = 1 To 12
            Dim DEL As CheckBox
            DEL = CType(Page.FindControl("DEL" & L.ToString("00")), CheckBox)
            DEL.Checked = False
        Next

        Session.Remove("H-MNT")
        Session.Add("H-MNT", H_BUF)
        GAMEN_DISP()
    End Sub

    ''' <summary>
    ''' Each NEWHCDnn box passes its own control name, so HNM_DSP can find that row's label and the
    ''' next row's DEL box.
    ''' </summary>
    Protected Sub NEWHCD01_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD01.TextChanged
        Call HNM_DSP("NEWHCD01")
    End Sub
    Protected Sub NEWHCD02_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD02.TextChanged
        Call HNM_DSP("NEWHCD02")
    End Sub
    Protected Sub NEWHCD03_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD03.TextChanged
        Call HNM_DSP("NEWHCD03")
    End Sub
    Protected Sub NEWHCD04_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD04.TextChanged
        Call HNM_DSP("NEWHCD04")
    End Sub
    Protected Sub NEWHCD05_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD05.TextChanged
        Call HNM_DSP("NEWHCD05")
    End Sub
    Protected Sub NEWHCD06_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD06.TextChanged
        Call HNM_DSP("NEWHCD06")
    End Sub
    Protected Sub NEWHCD07_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD07.TextChanged
        Call HNM_DSP("NEWHCD07")
    End Sub
    Protected Sub NEWHCD08_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD08.TextChanged
        Call HNM_DSP("NEWHCD08")
    End Sub
    Protected Sub NEWHCD09_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD09.TextChanged
        Call HNM_DSP("NEWHCD09")
    End Sub
    Protected Sub NEWHCD10_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD10.TextChanged
        Call HNM_DSP("NEWHCD10")
    End Sub
    Protected Sub NEWHCD11_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD11.TextChanged
        Call HNM_DSP("NEWHCD11")
    End Sub
    Protected Sub NEWHCD12_TextChanged(sender As Object, e As EventArgs) Handles NEWHCD12.TextChanged
        Call HNM_DSP("NEWHCD12")
    End Sub

    ''' <summary>
    ''' Shows, in the NHNM label of the same row, the name found in 保険者マスタ for the code typed in a
    ''' NEWHCD box and the code in TCD, then moves focus on. Blank or non-integer input clears the
    ''' label without a lookup.
    ''' </summary>
    Private Function HNM_DSP(ITM As String) As Boolean
        Dim clsCm As New ClsCommon
        Dim Etxt As TextBox
        Dim DbTxt As Label
        Dim ITMIdx As String = ""
        Dim TntIdx As Integer = 0
        Dim Ent As String = ""
        Dim ITMWk As Double = 0

        HNM_DSP = False

        Etxt = CType(Page.FindControl(ITM), TextBox)
        ' The row number is the two characters after "NEWHCD"; for example, "NEWHCD05" gives "05"
        ' and the label NHNM05.
        ITMIdx = ITM.Substring(6, 2)
        DbTxt = CType(Page.FindControl("NHNM" & ITMIdx), Label)      '漢字名

        If Etxt.Text = "" Then
            DbTxt.Text = ""
            Ent = "1"
        End If

        ' Integer.TryParse rejects text such as "1a", so only whole numbers reach the WHERE
        ' clause.
        If Integer.TryParse(Etxt.Text, TntIdx) = False Then
            DbTxt.Text = ""
            Ent = "1"
        End If

        If Ent = "" Then
            ' The lookup reads the TCD text box, not TCD_INI; Val("07") gives 7.
            DbTxt.Text = clsCm.Refer("保険者マスタ", "HNM", "TCD =" & Val(TCD.Text) & " AND HCD = " & Etxt.Text, "")
        End If

        ' Row 12 keeps focus in its own box. Any other row moves focus to the DEL box of the next
        ' row; for example, "05" becomes 6, formatted "06", giving DEL06.
        If ITMIdx = "12" Then
            Etxt.Focus()
        Else
            ITMWk = Val(ITMIdx) + 1
            ITMIdx = ITMWk.ToString("00")
            CType(Page.FindControl("DEL" & ITMIdx), CheckBox).Focus()
        End If
        HNM_DSP = True
    End Function

    ''' <summary>
    ''' Decides whether ZKM may be ticked for a code: the code must parse as a number of at least
    ''' 300 that is not 888 or 999. For example, "350" is enabled, while "120", "888", "999" and
    ''' "abc" are not.
    ''' </summary>
    Private Function validateZkmCheckBoxEnable(hcd As String) As Boolean
        Dim zkmCheckBoxEnable As Boolean = False
        Dim hcdDecimal As Decimal
        If String.IsNullOrEmpty(hcd) = False AndAlso Decimal.TryParse(hcd, hcdDecimal) Then
            ' The parsed Decimal is converted to Integer before the comparisons, so "300.0" counts
            ' as 300.
            Dim hcdValue As Integer = hcdDecimal
            If hcdValue >= 300 And hcdValue <> 888 And hcdValue <> 999 Then
                zkmCheckBoxEnable = True
            End If
        End If
        Return zkmCheckBoxEnable
    End Function

    ''' <summary>
    ''' These handlers fire through the HCD AutoPostBack set in Page_Load. They apply the same rule
    ''' GAMEN_DISP uses when a row is drawn.
    ''' </summary>
    Protected Sub HCD01_TextChanged(sender As Object, e As EventArgs) Handles HCD01.TextChanged
        ZKM01.Enabled = validateZkmCheckBoxEnable(HCD01.Text)
    End Sub

    Private Sub HCD02_TextChanged(sender As Object, e As EventArgs) Handles HCD02.TextChanged
        ZKM02.Enabled = validateZkmCheckBoxEnable(HCD02.Text)
    End Sub

    Protected Sub HCD03_TextChanged(sender As Object, e As EventArgs) Handles HCD03.TextChanged
        ZKM03.Enabled = validateZkmCheckBoxEnable(HCD03.Text)
    End Sub

    Protected Sub HCD04_TextChanged(sender As Object, e As EventArgs) Handles HCD04.TextChanged
        ZKM04.Enabled = validateZkmCheckBoxEnable(HCD04.Text)
    End Sub

    '' 個々にイベントを定義するのが面倒なので、この下は全てコピペ
    Protected Sub HCD05_TextChanged(sender As Object, e As EventArgs) Handles HCD05.TextChanged
        ZKM05.Enabled = validateZkmCheckBoxEnable(HCD05.Text)
    End Sub

    Protected Sub HCD06_TextChanged(sender As Object, e As EventArgs) Handles HCD06.TextChanged
        ZKM06.Enabled = validateZkmCheckBoxEnable(HCD06.Text)
    End Sub

    Protected Sub HCD07_TextChanged(sender As Object, e As EventArgs) Handles HCD07.TextChanged
        ZKM07.Enabled = validateZkmCheckBoxEnable(HCD07.Text)
    End Sub

    Protected Sub HCD08_TextChanged(sender As Object, e As EventArgs) Handles HCD08.TextChanged
        ZKM08.Enabled = validateZkmCheckBoxEnable(HCD08.Text)
    End Sub

    Protected Sub HCD09_TextChanged(sender As Object, e As EventArgs) Handles HCD09.TextChanged
        ZKM09.Enabled = validateZkmCheckBoxEnable(HCD09.Text)
    End Sub

    Protected Sub HCD10_TextChanged(sender As Object, e As EventArgs) Handles HCD10.TextChanged
        ZKM10.Enabled = validateZkmCheckBoxEnable(HCD10.Text)
    End Sub

    Protected Sub HCD11_TextChanged(sender As Object, e As EventArgs) Handles HCD11.TextChanged
        ZKM11.Enabled = validateZkmCheckBoxEnable(HCD11.Text)
    End Sub

    Protected Sub HCD12_TextChanged(sender As Object, e As EventArgs) Handles HCD12.TextChanged
        ZKM12.Enabled = validateZkmCheckBoxEnable(HCD12.Text)
    End Sub


End Class
