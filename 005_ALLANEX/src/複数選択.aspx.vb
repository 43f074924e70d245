' Lets the user tick, page by page, which insurers of the session's prefecture are selected, and
' writes the choices back to the insurer master table. On first load, Data_Set reads the
' prefecture's insurer rows into the HoukenM arrays through Hensu_Set, keeps them in
' Session("複数選択") and draws page 1 with Gamen_Set. Each postback handler reloads that session
' copy, folds the visible checkboxes or a select-all/clear-all into it, then redraws. The page
' flips and 終了 must run Hensu_Update before moving or saving, or the ticks on the page being shown
' are lost.
Imports System.Data.SqlClient
Imports System.Data.Odbc

Public Class 複数選択
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are refilled from the session parameters on every request, postbacks included,
    ''' because page fields do not survive between requests.
    ''' </summary>
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date                  '=2012/06/00
    Dim gﾈﾝﾄﾞ As Date                  '=2012/00/00
    Dim gdiv As Integer
    Dim gmenu As String
    Dim gmenu1 As String
    Dim gmenu2 As String
    Dim gmenu3 As String
    Dim gikbn1 As Integer         '実行区分１
    Dim gikbn2 As Integer         '実行区分２
    Dim gikbn3 As Integer         '実行区分３

    Dim gskbn1 As String         '集計区分１
    Dim gskbn2 As String         '集計区分２
    Dim gskbn3 As String         '集計区分３

    Dim gupdchk(8) As String

    Dim gchkkey As String

    Dim cm As New ClsCommon
    ' Late bound: the other parts' menus that open this page keep their own part's Param_Struct
    ' (same field names) in Session("Param"); only the fields are read here.
    Dim pm As Object = Nothing

    Dim hm As HoukenM = Nothing

#Region "保険者マスタ"
    ''' <summary>
    ''' Parallel arrays indexed from 1, one slot per insurer row, with index 0 unused.
    ''' </summary>
    Private Structure HoukenM
        '↓保険者マスタ用
        Public hmNO() As Integer
        ''' <summary>
        ''' 1 means selected; any other value counts as not selected.
        ''' </summary>
        Public hmSEL() As Integer
        ''' <summary>
        ''' Display text matching hmSEL: "選択" when selected, empty otherwise.
        ''' </summary>
        Public hmSEN() As String
        Public hmHCD() As Integer
        Public hmHNM() As String
        '↓共通
        Public hmPage As Integer
        Public hmSRec As Integer
        Public hmERec As Integer

    End Structure
#End Region

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        '①セッション情報チェック
        If Session("Param") Is Nothing Then
            ' Response.Redirect(url) ends the response here, so the reads from pm below run only
            ' when a session exists.
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If
        '②セッション情報から定数、変数へ
        guserid = pm.guserid              'ユーザＩＤ
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ                 '=2012/06/00
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ                  '=2012/00/00
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gmenu1 = pm.gmenu1
        gmenu2 = pm.gmenu2
        gmenu3 = pm.gmenu3
        gikbn1 = pm.gikbn1         '実行区分１
        gikbn2 = pm.gikbn2         '実行区分２
        gikbn3 = pm.gikbn3         '実行区分３
        gskbn1 = pm.gskbn1         '集計区分１
        gskbn2 = pm.gskbn2         '集計区分２
        gskbn3 = pm.gskbn3         '集計区分３

        If Not IsPostBack Then

            '都道府県情報取得
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            ' The prefecture code is shown as two digits, for example 5 becomes "05", and that
            ' text is also used in the lookup condition.
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")

            'データセット
            Call Data_Set()
        End If

    End Sub

#Region "データセット"
    ''' <summary>
    ''' Loads the rows and shows page 1. A reader error is shown as an alert, and True is returned
    ''' either way.
    ''' </summary>
    Private Function Data_Set() As Boolean

        Dim Rs As OdbcDataReader = Nothing
        Dim Sql As String = ""
        Dim ODBC As New OdbcDbIf

        Sql = Sql_Select_Set()
        Try
            '**【追加】****************************
            '*　機能：初期処理
            '************************************************************************
            ODBC.Connect("kokuho", "kokuho", "kokuho", -1)
            Rs = ODBC.ExecuteSql2(Sql, -1)
            '************************************************************************
            If Rs.HasRows = True Then
                Call Hensu_Set(Rs)
                ' Gamen_Set reads the copy that Hensu_Set saved in Session, not this field. That
                ' copy starts at page 0 on a new page instance, so Gamen_Set(1) lands on page 1.
                hm.hmPage = 0   'ページ＝0からスタート
                Call Gamen_Set(1)
            End If
            ODBC.Disconnect()
            Rs.Dispose()
        Catch ex As Exception
            JMsgBox("Data_Set", ex.Message)
            If Rs IsNot Nothing Then Rs.Dispose()
            ODBC.Disconnect()
        End Try
        Return True
    End Function
#End Region

#Region "データセット-SQL"
    Private Function Sql_Select_Set() As String

        Dim Sql As String = ""

        Sql = "Select"
        Sql = Sql & " HCD"
        Sql = Sql & ",HNM"
        Sql = Sql & ",SEL"
        ' JUN puts ordinary insurers first, then 999, 888 and 0 last. For example, codes 0, 101,
        ' 888, 999 and 102 list as 101, 102, 999, 888, 0.
        Sql = Sql & ",Case When HCD=0 Then 3 Else"
        Sql = Sql & " (Case When HCD=888 Then 2 Else"
        Sql = Sql & " (Case When HCD=999 Then 1 Else 0 End)"
        Sql = Sql & " End) End As JUN"
        Sql = Sql & " From 保険者マスタ"
        Sql = Sql & " Where TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        Sql = Sql & " Order By JUN , HCD"
        Sql = Sql & ";"

        Return Sql

    End Function
#End Region

#Region "変数セット"
    ''' <summary>
    ''' Copies every reader row into the arrays and saves the structure in the session.
    ''' </summary>
    Private Function Hensu_Set(ByVal Rd As OdbcDataReader) As Boolean
        Dim r As Integer = 0
        Do Until Not Rd.Read
            r += 1

            ' Each row grows every array by one, so row r sits at index r. For example, 3 rows
            ' give arrays of length 4 and hmERec = 3.
            ReDim Preserve hm.hmNO(r)
            ReDim Preserve hm.hmSEL(r)
            ReDim Preserve hm.hmSEN(r)
            ReDim Preserve hm.hmHCD(r)
            ReDim Preserve hm.hmHNM(r)

            hm.hmNO(r) = r
            hm.hmSEL(r) = Rd.Item("SEL")
            If Rd.Item("SEL") = 1 Then
                hm.hmSEN(r) = "選択"
            Else
                hm.hmSEN(r) = ""
            End If
            hm.hmHCD(r) = Rd.Item("HCD")
            hm.hmHNM(r) = Rd.Item("HNM")
            hm.hmERec = r
        Loop

        Session("複数選択") = hm

        Return True
    End Function
#End Region

#Region "画面セット"
    ''' <summary>
    ''' Moves by wPageAdd pages (-1, 0 or +1) and draws that page's rows into the 66 slots
    ''' SEL01–SEL66, SEN, HCD and HNM.
    ''' </summary>
    Private Sub Gamen_Set(ByVal wPageAdd As Integer)

        Dim i As Integer
        Dim x As Integer

        hm = Session("複数選択")

        hm.hmPage = hm.hmPage + wPageAdd
        ' The start index is (page − 1) × 66 + 1. Only pages 1 to 6 are mapped, which covers up to
        ' 396 rows.
        If hm.hmPage = 1 Then hm.hmSRec = 1
        If hm.hmPage = 2 Then hm.hmSRec = 67
        If hm.hmPage = 3 Then hm.hmSRec = 133
        If hm.hmPage = 4 Then hm.hmSRec = 199
        If hm.hmPage = 5 Then hm.hmSRec = 265
        If hm.hmPage = 6 Then hm.hmSRec = 331
        ' Stepping below page 1 or past the last row undoes the move and leaves the screen as it
        ' is. For example, with 100 rows, going next from page 2 gives a start of 133, which is
        ' more than 100.
        If hm.hmPage = 0 Or hm.hmSRec > hm.hmERec Then
            hm.hmPage = hm.hmPage - wPageAdd
            Exit Sub
        End If

        ' The new page is saved only after the range check passes.
        Session("複数選択") = hm
        '選択： ｸﾘｱ
        For i = 1 To 66
            CType(Page.FindControl("SEL" & i.ToString("00")), CheckBox).Checked = False
            CType(Page.FindControl("SEL" & i.ToString("00")), CheckBox).Enabled = False
            CType(Page.FindControl("SEL" & i.ToString("00")), CheckBox).AutoPostBack = False
            CType(Page.FindControl("SEN" & i.ToString("00")), TextBox).Text = ""
            CType(Page.FindControl("SEN" & i.ToString("00")), TextBox).ReadOnly = True
            CType(Page.FindControl("HCD" & i.ToString("00")), TextBox).Text = ""
            CType(Page.FindControl("HCD" & i.ToString("00")), TextBox).ReadOnly = True
            CType(Page.FindControl("HNM" & i.ToString("00")), TextBox).Text = ""
            CType(Page.FindControl("HNM" & i.ToString("00")), TextBox).ReadOnly = True
        Next i

        If hm.hmERec = 0 Then
            Exit Sub
        End If
        i = 0
        ' For example, with 100 rows on page 2, x runs from 67 to 100 into slots 1 to 34, and
        ' slots 35 to 66 stay blank and disabled.
        For x = hm.hmSRec To hm.hmERec
            i = i + 1
            If hm.hmSEL(x) = 1 Then
                CType(Page.FindControl("SEL" & i.ToString("00")), CheckBox).Checked = True
            Else
                CType(Page.FindControl("SEL" & i.ToString("00")), CheckBox).Checked = False
            End If
            CType(Page.FindControl("SEN" & i.ToString("00")), TextBox).Text = hm.hmSEN(x)
            CType(Page.FindControl("HCD" & i.ToString("00")), TextBox).Text = Format(hm.hmHCD(x), "000")
            CType(Page.FindControl("HNM" & i.ToString("00")), TextBox).Text = hm.hmHNM(x)
            CType(Page.FindControl("SEL" & i.ToString("00")), CheckBox).Enabled = True
            ' Only filled slots post back on change, which lets SEL_CheckedChanged update their
            ' label.
            CType(Page.FindControl("SEL" & i.ToString("00")), CheckBox).AutoPostBack = True

            If i = 66 Then Exit For
        Next x
    End Sub
#End Region

#Region "変数更新"                      '前頁・次頁で使用
    ''' <summary>
    ''' Copies the visible checkboxes into the arrays for the current page, using the saved hmSRec.
    ''' It has to run before Gamen_Set changes the page.
    ''' </summary>
    Private Sub Hensu_Update()

        Dim i As Integer
        Dim x As Integer

        hm = Session("複数選択")
        If hm.hmERec = 0 Then Exit Sub
        i = 0
        For x = hm.hmSRec To hm.hmERec
            i = i + 1
            If CType(Page.FindControl("SEL" & i.ToString("00")), CheckBox).Checked = True Then
                hm.hmSEL(x) = 1
                hm.hmSEN(x) = "選択"
            Else
                hm.hmSEL(x) = 0
                hm.hmSEN(x) = ""
            End If

            If i = 66 Then Exit For
        Next x
        Session("複数選択") = hm

    End Sub
#End Region

#Region "変数更新"                      '選択・解除で使用
    ''' <summary>
    ''' Sets every row on all pages, not only the visible one, to wSel (1 = select, 0 = clear).
    ''' </summary>
    Private Sub Hensu_Update2(ByVal wSel As Integer)

        Dim x As Integer

        hm = Session("複数選択")
        If hm.hmERec = 0 Then Exit Sub

        For x = 1 To hm.hmERec
            hm.hmSEL(x) = wSel
            If wSel = 1 Then
                hm.hmSEN(x) = "選択"
            Else
                hm.hmSEN(x) = ""
            End If
        Next x
        Session("複数選択") = hm

    End Sub
#End Region

#Region "データ更新（終了ボタン）"
    ''' <summary>
    ''' Writes each row's SEL back with one UPDATE per row, keyed by prefecture and insurer code.
    ''' With no rows it returns False without connecting, and the caller ignores the result.
    ''' </summary>
    Private Function Data_Update() As Boolean
        Dim ODBC As New OdbcDbIf

        Dim Sql As String = ""

        Dim x As Integer

        hm = Session("複数選択")
        If hm.hmERec = 0 Then Exit Function
        ODBC.Connect("kokuho", "kokuho", "kokuho", -1)
        Try
        For x = 1 To hm.hmERec
            Sql = "Update 保険者マスタ"
            Sql = Sql & " Set SEL = " & hm.hmSEL(x)
            Sql = Sql & " Where TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            Sql = Sql & "   And HCD = " & hm.hmHCD(x)
            Sql = Sql & ";"
            ODBC.ExecuteSql5(Sql, -1)
        Next x
        Finally
            ODBC.Disconnect()
        End Try
        Return True
    End Function
#End Region


    Private Sub SEL_CheckedChanged(sender As Object, e As EventArgs) Handles _
        SEL01.CheckedChanged, SEL02.CheckedChanged, SEL03.CheckedChanged, SEL04.CheckedChanged, _
        SEL05.CheckedChanged, SEL06.CheckedChanged, SEL07.CheckedChanged, SEL08.CheckedChanged, _
        SEL09.CheckedChanged, SEL10.CheckedChanged, SEL11.CheckedChanged, SEL12.CheckedChanged, _
        SEL13.CheckedChanged, SEL14.CheckedChanged, SEL15.CheckedChanged, SEL16.CheckedChanged, _
        SEL17.CheckedChanged, SEL18.CheckedChanged, SEL19.CheckedChanged, SEL20.CheckedChanged, _
        SEL21.CheckedChanged, SEL22.CheckedChanged, SEL23.CheckedChanged, SEL24.CheckedChanged, _
        SEL25.CheckedChanged, SEL26.CheckedChanged, SEL27.CheckedChanged, SEL28.CheckedChanged, _
        SEL29.CheckedChanged, SEL30.CheckedChanged, SEL31.CheckedChanged, SEL32.CheckedChanged, _
        SEL33.CheckedChanged, SEL34.CheckedChanged, SEL35.CheckedChanged, SEL36.CheckedChanged, _
        SEL37.CheckedChanged, SEL38.CheckedChanged, SEL39.CheckedChanged, SEL40.CheckedChanged, _
        SEL41.CheckedChanged, SEL42.CheckedChanged, SEL43.CheckedChanged, SEL44.CheckedChanged, _
        SEL45.CheckedChanged, SEL46.CheckedChanged, SEL47.CheckedChanged, SEL48.CheckedChanged, _
        SEL49.CheckedChanged, SEL50.CheckedChanged, SEL51.CheckedChanged, SEL52.CheckedChanged, _
        SEL53.CheckedChanged, SEL54.CheckedChanged, SEL55.CheckedChanged, SEL56.CheckedChanged, _
        SEL57.CheckedChanged, SEL58.CheckedChanged, SEL59.CheckedChanged, SEL60.CheckedChanged, _
        SEL61.CheckedChanged, SEL62.CheckedChanged, SEL63.CheckedChanged, SEL64.CheckedChanged, _
        SEL65.CheckedChanged, SEL66.CheckedChanged

        ' The slot number comes from the last two characters of the control ID, for example
        ' "SEL07" gives 7.
        Dim ino As Integer = Right(TryCast(sender, CheckBox).ID, 2)

        ' Only the on-screen label changes here. The arrays pick up the tick later, through
        ' Hensu_Update on a page change or on 終了.
        If CType(Page.FindControl("SEL" & ino.ToString("00")), CheckBox).Checked = True Then
            CType(Page.FindControl("SEN" & ino.ToString("00")), TextBox).Text = "選択"
        Else
            CType(Page.FindControl("SEN" & ino.ToString("00")), TextBox).Text = ""
        End If

    End Sub

#Region "戻る"
    Protected Sub 前頁_Click(sender As Object, e As EventArgs) Handles 前頁.Click

        Call Hensu_Update()
        Call Gamen_Set(-1)      '-1＝前頁へ戻る

    End Sub
#End Region

#Region "進む"
    Protected Sub 次頁_Click(sender As Object, e As EventArgs) Handles 次頁.Click

        Call Hensu_Update()
        Call Gamen_Set(1)      '1＝次頁へ進む

    End Sub
#End Region

#Region "選択"
    Protected Sub 選択_Click(sender As Object, e As EventArgs) Handles 選択.Click

        Call Hensu_Update2(1)
        ' A step of 0 keeps the current page and redraws it with the updated selection.
        Call Gamen_Set(0)

    End Sub
#End Region

#Region "解除"
    Protected Sub 解除_Click(sender As Object, e As EventArgs) Handles 解除.Click

        Call Hensu_Update2(0)
        Call Gamen_Set(0)

    End Sub
#End Region

#Region "終了"
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click

        ' The current page has to be saved into the arrays first, or its ticks would not reach the
        ' database.
        Call Hensu_Update()     '選択状況を変数へ
        Call Data_Update()      '変数の結果を保険者マスタへ更新

        ' Goes back to the menu address taken from the session parameters.
        Response.Redirect(gmenu)

    End Sub
#End Region

    ''' <summary>
    ''' Registers a startup script that opens pName in a new browser window named pTitle, sized 900
    ''' × 750, after the postback.
    ''' </summary>
    Private Sub Window_Open(pName As String, Optional pTitle As String = "印刷画面")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub

#Region "MsgBox"
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and quotes are removed so the text cannot end the JavaScript string literal.
        ' pMsg1 is used unchanged as both the script key and the alert title.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace("""", "")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub
#End Region
End Class
