' Lists the insurers of one prefecture that have check results, sixty-six per screen page, and
' passes the one the user picks to the next page. On first load the page empties the 保険者選択 work
' table and refills it with one row per insurer. The rows come from GNERR, or from CHERR when
' gskbn1 is K or M. It then reads the table back by rank and code into the hs arrays, which are
' kept in Session so the page buttons can redraw other pages on postback. 確認 writes the chosen
' code into the shared Param in Session and moves to gmenu2; 終了 picks its target from gmenu.
Imports System.Data.Odbc
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class HCD選択
    Inherits System.Web.UI.Page

    Dim guserid As String '   : ﾕｰｻﾞｰID
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer '   : ﾄﾄﾞｳﾌｹﾝ番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer '   : 保険者番号
    Dim gﾈﾝｹﾞﾂ As Date '   : 年月
    Dim gﾈﾝﾄﾞ As Date '   : 年度
    Dim gdiv As Integer '   : 1 - 保険者 , 2 - 集約
    ''' <summary>
    ''' Read by 終了 to choose the page to go to.
    ''' </summary>
    Dim gmenu As String '   : ﾀﾞｲｱﾛｸﾞメニュー番号
    Dim gmenu1 As String '   : ﾀﾞｲｱﾛｸﾞメニュー番号１
    ''' <summary>
    ''' Page that 確認 redirects to once an insurer is chosen.
    ''' </summary>
    Dim gmenu2 As String '   : ﾀﾞｲｱﾛｸﾞメニュー番号２
    Dim gmenu3 As String '   : ﾀﾞｲｱﾛｸﾞメニュー番号３
    Dim gikbn1 As Integer '   : １：年月処理　２：年度処理
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
    Dim gupdchk(8) As String
    '共通クラス
    Dim cm As New ClsCommon
    ''' <summary>
    ''' Replaced by Session("Param") on every load; 確認 changes it and writes it back.
    ''' </summary>
    Dim pm As New ClsCommon.Param_Struct
    ''' <summary>
    ''' Parallel arrays indexed from 1, with element 0 unused, one slot per row of 保険者選択 in display
    ''' order; hsERec is the last index and so the row count, and hsSRec is the first index shown on
    ''' page hsPage.
    ''' </summary>
    Private Structure HokenSel
        Dim hsNO() As Integer
        Dim hsHCD() As Integer
        Dim hsHNM() As String
        Dim hsERR() As String

        Dim hsPage As Integer
        Dim hsSRec As Integer
        Dim hsERec As Integer
    End Structure
    ''' <summary>
    ''' Lives only for one request; Gamen_Set reloads it from Session("HCD選択") before every redraw.
    ''' </summary>
    Dim hs As HokenSel

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Without Session Param the login has lapsed; Redirect ends the response here, so the
        ' copies below run only with a Param.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If

        guserid = pm.guserid '   : ﾕｰｻﾞｰID
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ '   : ﾄﾄﾞｳﾌｹﾝ番号
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ '   : 保険者番号
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ '   : 年月
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ '   : 年度
        gdiv = pm.gdiv '   : 1 - 保険者 , 2 - 集約
        gmenu = pm.gmenu '   : ﾀﾞｲｱﾛｸﾞメニュー番号
        gmenu1 = pm.gmenu1 '   : ﾀﾞｲｱﾛｸﾞメニュー番号１
        gmenu2 = pm.gmenu2 '   : ﾀﾞｲｱﾛｸﾞメニュー番号２
        gmenu3 = pm.gmenu3 '   : ﾀﾞｲｱﾛｸﾞメニュー番号３
        gikbn1 = pm.gikbn1 '   : １：年月処理　２：年度処理
        gikbn2 = pm.gikbn2 '   : １：年月処理　２：年度処理
        gikbn3 = pm.gikbn3 '   : １：年月処理　２：年度処理
        gskbn1 = pm.gskbn1    '対象年月複数指定
        gskbn2 = pm.gskbn2    '対象保険者複数指定
        gskbn3 = pm.gskbn3

        ' The table is built only on first display; postbacks keep the controls' view state and
        ' draw from the Session copy of hs.
        If IsPostBack = False Then
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            ' Every row starts empty and read-only with a grey disabled button, so rows beyond the
            ' data stay inert.
            For i = 1 To 66
                CType(Page.FindControl("確認" & i.ToString("00")), Button).Enabled = False
                CType(Page.FindControl("確認" & i.ToString("00")), Button).ForeColor = Drawing.Color.Gray
                CType(Page.FindControl("HCD" & i.ToString("00")), TextBox).Text = ""
                CType(Page.FindControl("HCD" & i.ToString("00")), TextBox).ReadOnly = True
                CType(Page.FindControl("HNM" & i.ToString("00")), TextBox).Text = ""
                CType(Page.FindControl("HNM" & i.ToString("00")), TextBox).ReadOnly = True
                CType(Page.FindControl("ERR" & i.ToString("00")), TextBox).Text = ""
                CType(Page.FindControl("ERR" & i.ToString("00")), TextBox).ReadOnly = True
            Next
            Call Data_Set()

        End If
    End Sub
    ''' <summary>
    ''' Runs delete, insert, then select in that order, because the select reads the table the first
    ''' two build. Page 1 is drawn only when rows come back; otherwise the rows stay as Page_Load
    ''' cleared them.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim Rd As OdbcDataReader = Nothing
        Dim SqlState As String = ""

        Dim sqlcm As New OdbcDbIf
        ' Data_Delete rethrows its failure, and because it sits outside the Try it leaves Data_Set
        ' without the alert that insert and select errors get.
        Call Data_Delete()
        Call Data_Insert()
        SqlState = Sql_Select_Set()

        Try
            sqlcm.Connect("kokuho", "kokuho", "kokuho", -1)

            Rd = sqlcm.ExecuteSql2(SqlState, -1)
            If Rd.HasRows = True Then
                Call Hensu_Set(Rd)
                ' Gamen_Set reloads hs from Session and adds 1 to the page stored there by
                ' Hensu_Set, which is 0 for a fresh page object, so page 1 is drawn.
                hs.hsPage = 0
                Call Gamen_Set(1)
            End If
        Catch ex As Exception
            Call JMsgBox(NameOf(Data_Set), ex.Message)
        Finally
            If Rd IsNot Nothing Then Rd.Dispose()
            sqlcm.Disconnect()
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Builds one 保険者選択 row per insurer of the prefecture, each with a sort rank, the name from
    ''' 保険者マスタ, a mark in 有無 and sel 0. Each insert is committed on its own, so when one fails the
    ''' earlier rows stay, the loop stops and the alert shows.
    ''' </summary>
    Private Function Data_Insert() As Boolean
        Dim Rd As OdbcDataReader = Nothing
        Dim SqlState As String = ""
        Dim dbKey As String
        Dim dbVal As String

        Dim sqlcm As New OdbcDbIf
        Dim bRtn As Boolean = False
        ' Grouping GNERR by TCD and HCD makes each insurer code appear once.
        SqlState = "Select"
        SqlState = SqlState & " TCD"
        SqlState = SqlState & ",HCD"
        SqlState = SqlState & " From GNERR"
        SqlState = SqlState & " Where TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        SqlState = SqlState & " Group By TCD , HCD"
        SqlState = SqlState & " Order By HCD"
        SqlState = SqlState & ";"
        Try
            sqlcm.Connect("kokuho", "kokuho", "kokuho", -1)

            ' The checks of 001 (gskbn1 K) and 002 (M) write CHERR; GNERR is for the other menus.
            If gskbn1 = "K" Or gskbn1 = "M" Then
                Rd = CHERR_Read()
            Else
                Rd = sqlcm.ExecuteSql2(SqlState, -1)
            End If
            If Rd.HasRows = True Then
                Do While Rd.Read()
                    'データ確認
                    dbKey = "TCD=" & Rd("TCD") & " And HCD=" & Rd("HCD")
                    Dim dbh順位 As Integer = 0
                    Dim dbhnm As String = ""
                    SqlState = "Insert Into 保険者選択 ("
                    SqlState = SqlState & " tcd"
                    SqlState = SqlState & ",順位"
                    SqlState = SqlState & ",hcd"
                    SqlState = SqlState & ",hnm"
                    SqlState = SqlState & ",有無"
                    SqlState = SqlState & ",sel"
                    SqlState = SqlState & ")"
                    SqlState = SqlState & " Values("

                    SqlState = SqlState & " " & Rd("TCD")              'tcd
                    ' The rank fixes the list order, since the read-back sorts by 順位 then HCD.
                    ' Codes outside these cases keep 0 and come first, then 900 to 999, then 888,
                    ' and 0 comes last. For codes 5, 901, 888 and 0 the order is 5, 901, 888, 0.
                    Select Case Rd("HCD")
                        Case 0
                            dbh順位 = 3
                        Case 888
                            dbh順位 = 2
                        Case 900 To 999
                            dbh順位 = 1
                    End Select
                    SqlState = SqlState & "," & dbh順位                       ',順位int
                    SqlState = SqlState & "," & Rd("HCD")                         'hcd
                    dbhnm = cm.Refer("保険者マスタ", "HNM", dbKey, "")
                    ' Doubling single quotes keeps a name that contains one from ending the SQL
                    ' literal.
                    SqlState = SqlState & ",'" & Replace(dbhnm, "'", "''") & "'"                  ',hnm
                    ' CHERR_Read gives the mark itself. In GNERR any × row for the insurer wins, then
                    ' any △ row; the insurer gets ○ only when GNERR has neither.
                    If gskbn1 = "K" Or gskbn1 = "M" Then
                        dbVal = Rd("正誤")
                    ElseIf cm.Exist(1, "×", "GNERR", "正誤", dbKey) Then
                        dbVal = "×"
                    Else
                        If cm.Exist(1, "△", "GNERR", "正誤", dbKey) Then
                            dbVal = "△"
                        Else
                            dbVal = "○"
                        End If
                    End If
                    SqlState = SqlState & ",'" & dbVal & "'"                  ',有無
                    SqlState = SqlState & ",0"
                    SqlState = SqlState & ");"
                    sqlcm.BeginTransaction()
                    sqlcm.ExecuteSql(SqlState, -1)
                    sqlcm.CommitTransaction()
                Loop
            End If

        Catch ex As Exception
            Call JMsgBox(NameOf(Data_Insert), ex.Message)
        Finally
            If Rd IsNot Nothing Then Rd.Dispose()
            sqlcm.Disconnect()
        End Try
        Return bRtn

    End Function
    ''' <summary>
    ''' The insurers that the part's check (001's codes K…, 002's EM…) wrote in CHERR for the year,
    ''' each with × when any row has ×, else △ when any has △, else ○.
    ''' </summary>
    Private Function CHERR_Read() As OdbcDataReader
        ' Uses its own connection, with the Session DSN when one is set; CloseConnection ties it
        ' to the reader, so the dispose in Data_Insert's Finally also closes it.
        Dim con As New OdbcConnection("DSN=" & If(Session("DSN"), "kokuho") & ";UID=kokuho;PWD=kokuho")
        Dim cmd As New OdbcCommand("Select TCD, HCD, Case When bool_or(正誤 = '×') Then '×' When bool_or(正誤 = '△') Then '△' Else '○' End As 正誤" &
                                   " From CHERR Where TCD = ? And NENDO = ? And ERRCD Like ? Group By TCD, HCD Order By HCD", con)
        ' ODBC binds the ? markers by position, so these three parameters must stay in the
        ' markers' order; their names do not matter.
        cmd.Parameters.Add("TCD", OdbcType.Int).Value = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        cmd.Parameters.Add("NENDO", OdbcType.Date).Value = gﾈﾝﾄﾞ
        ' Only K or M reach here, so anything but K selects the EM codes.
        cmd.Parameters.Add("ERRCD", OdbcType.VarChar).Value = If(gskbn1 = "K", "K%", "EM%")
        con.Open()
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function
    ''' <summary>
    ''' Reads back only this prefecture, ordered by rank then code, which becomes the display order.
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Dim SqlState As String = ""
        'Sql文の作成
        SqlState = "Select"
        SqlState = SqlState & " HCD"
        SqlState = SqlState & ",HNM"
        SqlState = SqlState & ",有無"
        SqlState = SqlState & " From 保険者選択"
        SqlState = SqlState & " Where TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        SqlState = SqlState & " Order By 順位 , HCD"
        SqlState = SqlState & ";"
        Return SqlState
    End Function
    ''' <summary>
    ''' Copies the reader into hs, one row per slot, growing each array by one per row with
    ''' Preserve; after the loop hsERec is the row count. The filled structure goes to Session
    ''' because the page object and its fields do not survive to the next postback.
    ''' </summary>
    Private Function Hensu_Set(ByVal Rd As OdbcDataReader) As Boolean
        Dim i As Integer

        i = 0

        Do While Rd.Read

            i = i + 1                             'ｶｳﾝﾄ

            ReDim Preserve hs.hsNO(i)         '配列の再定義()
            ReDim Preserve hs.hsHCD(i)         '配列の再定義()
            ReDim Preserve hs.hsHNM(i)         '配列の再定義()
            ReDim Preserve hs.hsERR(i)         '配列の再定義()
            hs.hsNO(i) = i
            hs.hsHCD(i) = Rd("HCD")
            hs.hsHNM(i) = Rd("HNM")
            hs.hsERR(i) = Rd("有無")
            hs.hsERec = i
        Loop
        '④hs構造体ｾｯｼｮﾝ渡し
        Session("HCD選択") = hs

        Return True
    End Function
    ''' <summary>
    ''' Moves the page by wPageAdd and redraws its 66 rows; page n starts at record (n − 1) × 66 +
    ''' 1, set here for pages 1 to 6. A move to page 0 or past the last record is undone and the
    ''' method returns before saving or clearing, so the screen stays as it was. With 70 records,
    ''' page 2 starts at 67 and shows records 67 to 70 in rows 1 to 4. 次頁 then tries page 3, but its
    ''' start of 133 exceeds 70, so page 2 remains.
    ''' </summary>
    Private Sub Gamen_Set(ByVal wPageAdd As Integer)
        Dim tcnt As Integer
        Dim scnt As Integer
        hs = Session("HCD選択")
        '②Max_Page & pageｾｯﾄ
        hs.hsPage = hs.hsPage + wPageAdd
        If hs.hsPage = 1 Then
            hs.hsSRec = 1
        End If
        If hs.hsPage = 2 Then
            hs.hsSRec = 67
        End If
        If hs.hsPage = 3 Then
            hs.hsSRec = 133
        End If
        If hs.hsPage = 4 Then
            hs.hsSRec = 199
        End If
        If hs.hsPage = 5 Then
            hs.hsSRec = 265
        End If
        If hs.hsPage = 6 Then
            hs.hsSRec = 331
        End If
        If hs.hsPage = 0 Or hs.hsSRec > hs.hsERec Then
            hs.hsPage = hs.hsPage - wPageAdd
            Exit Sub
        End If

        '③セッション更新
        Session("HCD選択") = hs

        '④画面ｸﾘｱー
        For tcnt = 1 To 66
            CType(Page.FindControl("確認" & tcnt.ToString("00")), Button).Enabled = False
            CType(Page.FindControl("確認" & tcnt.ToString("00")), Button).ForeColor = Drawing.Color.Gray
            CType(Page.FindControl("HCD" & tcnt.ToString("00")), TextBox).Text = ""
            CType(Page.FindControl("HCD" & tcnt.ToString("00")), TextBox).ReadOnly = True
            CType(Page.FindControl("HNM" & tcnt.ToString("00")), TextBox).Text = ""
            CType(Page.FindControl("HNM" & tcnt.ToString("00")), TextBox).ReadOnly = True
            CType(Page.FindControl("ERR" & tcnt.ToString("00")), TextBox).Text = ""
            CType(Page.FindControl("ERR" & tcnt.ToString("00")), TextBox).ReadOnly = True
        Next

        ' With no records every row stays cleared and disabled.
        If hs.hsERec = 0 Then
            Exit Sub
        End If

        '⑥hs構造体から画面にセット
        tcnt = 0
        ' tcnt is the screen row and scnt the record; the loop ends at the last record or after
        ' row 66, whichever comes first.
        For scnt = hs.hsSRec To hs.hsERec
            tcnt = tcnt + 1
            CType(Page.FindControl("確認" & tcnt.ToString("00")), Button).Enabled = True
            CType(Page.FindControl("確認" & tcnt.ToString("00")), Button).ForeColor = Drawing.Color.Black
            ' Codes show three digits wide, 5 as 005; 確認 turns this text back into a number.
            CType(Page.FindControl("HCD" & tcnt.ToString("00")), TextBox).Text = Format(hs.hsHCD(scnt), "000")
            CType(Page.FindControl("HNM" & tcnt.ToString("00")), TextBox).Text = hs.hsHNM(scnt)
            CType(Page.FindControl("ERR" & tcnt.ToString("00")), TextBox).Text = hs.hsERR(scnt)
            If tcnt = 66 Then Exit For
        Next
    End Sub
    ''' <summary>
    ''' Empties the whole 保険者選択 table, not just this prefecture, before Data_Insert refills it; a
    ''' failure is rethrown with the method name as message.
    ''' </summary>
    Private Function Data_Delete() As Boolean
        Dim sqlcm As New OdbcDbIf
        Dim bRtn As Boolean = False
        Dim state As String = " Delete From 保険者選択;"
        Try
            sqlcm.Connect("kokuho", "kokuho", "kokuho", -1)
            sqlcm.ExecuteSql(state, -1)
            bRtn = True
        Catch ex As Exception
            Throw New Exception(NameOf(Data_Delete), ex)
        Finally
            sqlcm.Disconnect()
        End Try
        Return bRtn

    End Function

    ''' <summary>
    ''' One handler serves all 66 row buttons. The last two characters of the button ID give the
    ''' row, so 確認07 reads HCD07. The code goes into Param, which is stored back in Session so the
    ''' page at gmenu2 can read it.
    ''' </summary>
    Private Sub 確認(sender As Object, e As EventArgs) Handles 確認01.Click, 確認02.Click,
            確認03.Click, 確認04.Click, 確認05.Click, 確認06.Click, 確認07.Click, 確認08.Click, 確認09.Click, 確認10.Click,
            確認11.Click, 確認12.Click, 確認13.Click, 確認14.Click, 確認15.Click, 確認16.Click, 確認17.Click, 確認18.Click,
            確認19.Click, 確認20.Click, 確認21.Click, 確認22.Click, 確認23.Click, 確認24.Click, 確認25.Click, 確認26.Click,
            確認27.Click, 確認28.Click, 確認29.Click, 確認30.Click, 確認31.Click, 確認32.Click, 確認33.Click, 確認34.Click, 確認35.Click, 確認36.Click,
            確認37.Click, 確認38.Click, 確認39.Click, 確認40.Click, 確認41.Click, 確認42.Click, 確認43.Click, 確認44.Click, 確認45.Click, 確認46.Click,
            確認47.Click, 確認48.Click, 確認49.Click, 確認50.Click, 確認51.Click, 確認52.Click, 確認53.Click, 確認54.Click, 確認55.Click, 確認56.Click,
            確認57.Click, 確認58.Click, 確認59.Click, 確認60.Click, 確認61.Click, 確認62.Click, 確認63.Click, 確認64.Click, 確認65.Click, 確認66.Click

        Dim wbtn As String
        Dim widx As Integer
        wbtn = TryCast(sender, Button).ID
        widx = CInt(modString.Right(wbtn, 2))
        pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = CInt(CType(Page.FindControl("HCD" & widx.ToString("00")), TextBox).Text)
        Session("Param") = pm
        Response.Redirect(gmenu2)

    End Sub

    Protected Sub 前頁_Click(sender As Object, e As EventArgs) Handles 前頁.Click
        Call Gamen_Set(-1)
    End Sub

    Protected Sub 次頁_Click(sender As Object, e As EventArgs) Handles 次頁.Click
        Call Gamen_Set(1)
    End Sub

    ''' <summary>
    ''' Chooses the next page from the menu that opened this one: some cases return to gmenu, others
    ''' go on to gmenu3. A gmenu value not listed here redirects nowhere, and the page is simply
    ''' drawn again.
    ''' </summary>
    Protected Sub 終了_Click(sender As Object, e As EventArgs) Handles 終了.Click
        Dim whcnt As String
        Select Case gmenu
            Case "GMENU11.aspx"
                Response.Redirect(gmenu)
            Case "GMENU21.aspx"
                Response.Redirect(gmenu3)
            Case "基MENU2.aspx", "未MENU2.aspx"
                ' The checks of several insurers (複保) of 001 and 002: on to KSCK2 (gmenu3), which
                ' confirms the chosen insurers.
                Response.Redirect(gmenu3)
            Case "GMENU31.aspx"
                ' For the monthly menu, the prefecture-level status row of this month (HCD 0, DIV
                ' G) decides. 印刷F equal to 1 returns to gmenu, and any other value goes to gmenu3.
                ' The month enters the SQL as text through VB's Date-to-String conversion.
                whcnt = "TUKI = '" & gﾈﾝｹﾞﾂ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = 0 And DIV = 'G'"
                If cm.Refer2("状況県F", "印刷F", whcnt, "") = 1 Then
                    Response.Redirect(gmenu)
                Else
                    Response.Redirect(gmenu3)
                End If
            Case "GCHK4.aspx"
                Response.Redirect(gmenu)
            Case "基MENU3.aspx", "未MENU3.aspx"
                ' The output checks of 001 (基FMENU2) and 002 (未FMENU2): back to that page (gmenu3),
                ' which goes on to the output.
                Response.Redirect(gmenu3)
            Case "NMENU11.aspx"
                Response.Redirect(gmenu)
            Case "NMENU21.aspx"
                Response.Redirect(gmenu3)
            Case "NMENU31.aspx"
                ' Same test by fiscal year, with DIV N.
                whcnt = "NENDO = '" & gﾈﾝﾄﾞ & "' And TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD = 0 And DIV = 'N'"
                If cm.Refer2("状況県F", "印刷F", whcnt, "") = 1 Then
                    Response.Redirect(gmenu)
                Else
                    Response.Redirect(gmenu3)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Registers script that, when the page loads in the browser, opens pName in a new window named
    ''' pTitle, 900 by 750 at the top left.
    ''' </summary>
    Private Sub Window_Open(ByVal pName As String, Optional pTitle As String = "印刷画面")
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "", "window.open('" & pName & "','" & pTitle & "','scrollbars=yes,left=0,top=0,resizable=yes,width=900,height=750');", True)
    End Sub
    Private Sub JMsgBox(ByVal pMsg1 As String, ByVal pMsg2 As String)
        ' Line breaks and both quote characters are removed so the message cannot break out of the
        ' alert's single-quoted JavaScript string. pMsg1 also keys the registration and becomes
        ' the alert's first line.
        pMsg2 = pMsg2.Replace(vbCr, "").Replace(vbLf, "").Replace("'", "").Replace(Chr(34), "")
        ScriptManager.RegisterStartupScript(Me, Me.GetType, pMsg1, "alert('" & pMsg1 & "\n" & pMsg2 & "');", True)
    End Sub

End Class
