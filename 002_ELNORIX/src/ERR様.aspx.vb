' Shows, for the prefecture and insurer held in the session parameter structure, which 区分 and 様式
' pairs appear in the CHERR check table, and marks each pair ×, △ or ○. Page_Load copies the
' session structure into page fields, sets the heading, codes and names, resets the 120 fixed row
' slots, and then calls Data_Set. Data_Set runs the query from Sql_Select_Set and passes the
' reader to Gamen_Set, which fills one slot per row. A row's detail button writes that row's KBN
' back into the session structure and opens the print window.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Drawing
Imports System.Data.Odbc
Imports System.Math
Imports System.Web.HttpServerUtility

Partial Public Class ERR様
    Inherits System.Web.UI.Page

#Region "グローバル変数の宣言"
#End Region
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With no session parameter, the page goes to the login page in timeout mode;
        ' Response.Redirect(url) ends the response, so the lines below do not run.
        If IsNothing(Session("Param")) Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = CType(Session("Param"), ClsCommon.Param_Struct)
        End If
        ' These fields are refilled from the session on every request, including postbacks,
        ' because Sql_Select_Set, Gamen_Set and 詳細_Click all read them.
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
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
        If Not IsPostBack Then
            ' Only for the 2019/01/01 year value, the date is moved 5 months to 2019/06/01 before
            ' the era conversion; any other year is converted as it is.
            If gﾈﾝﾄﾞ = CType("2019/01/01", Date) Then
                ' Codes T, K, J and H each select their own check name, and any other value falls
                ' through to the last heading.
                If gskbn1 = "T" Then
                    見出し.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度　交付決定チェック結果（様式別エラー有無）"
                ElseIf gskbn1 = "K" Then
                    見出し.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度　保険基盤チェック結果（様式別エラー有無）"
                ElseIf gskbn1 = "J" Then
                    見出し.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度　保健事業チェック結果（様式別エラー有無）"
                ElseIf gskbn1 = "H" Then
                    見出し.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度　変更決定チェック結果（様式別エラー有無）"
                Else
                    見出し.Text = cm.GetWareki(DateAdd("M", 5, gﾈﾝﾄﾞ).ToString("yyyyMMdd")) & "年度　未就学児均等割チェック結果（様式別エラー有無）"
                End If
            Else
                If gskbn1 = "T" Then
                    見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　交付決定チェック結果（様式別エラー有無）"
                ElseIf gskbn1 = "K" Then
                    見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保険基盤チェック結果（様式別エラー有無）"
                ElseIf gskbn1 = "J" Then
                    見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　保健事業チェック結果（様式別エラー有無）"
                ElseIf gskbn1 = "H" Then
                    見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　変更決定チェック結果（様式別エラー有無）"
                Else
                    見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) & "年度　未就学児均等割チェック結果（様式別エラー有無）"
                End If
            End If
            ' The codes are zero-padded, so 1 becomes "01" and 5 becomes "005", and these padded
            ' texts are used in the name lookups.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " & TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " & HCD.Text, "")

            ' Every row slot from 001 to 120 must exist as a control, or the cast gives Nothing
            ' and setting the property throws; KBN boxes stay hidden and detail buttons stay
            ' disabled and gray until Gamen_Set fills the slot.
            For j = 1 To 120
                CType(Me.Page.FindControl("KBN" & j.ToString("000")), TextBox).ReadOnly = True
                CType(Me.Page.FindControl("KBN" & j.ToString("000")), TextBox).Visible = False
                CType(Me.Page.FindControl("様式" & j.ToString("000")), TextBox).ReadOnly = True
                CType(Me.Page.FindControl("正誤" & j.ToString("000")), TextBox).ReadOnly = True
                CType(Me.Page.FindControl("詳細" & j.ToString("000")), Button).Enabled = False
                CType(Me.Page.FindControl("詳細" & j.ToString("000")), Button).ForeColor = Color.Gray
            Next
            Data_Set()

        End If
    End Sub
    ''' <summary>
    ''' Any exception releases the reader and connection, then is shown through JMsgBox tagged
    ''' "Data_Set", so the page still renders with the reset slots.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim Rs As OdbcDataReader = Nothing
        Dim Sql As String = ""
        Dim db_access As New OdbcDbIf
        Data_Set = False
        Sql = Sql_Select_Set()

        Try
            db_access.Connect("kokuho", "kokuho", "kokuho", -1)
            Rs = db_access.ExecuteSql2(Sql, -1)
            ' With no rows, Gamen_Set is skipped and all slots keep the state set in Page_Load.
            If Rs.HasRows Then
                Gamen_Set(Rs)
            End If
            db_access.Disconnect()
            Rs.Dispose()
        Catch ex As Exception
            If Rs IsNot Nothing Then Rs.Dispose()
            db_access.Disconnect()
            Call JMsgBox("Data_Set", ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Grouping by KBN and 様式 returns each pair once, ordered by KBN; the codes are appended
    ''' unquoted, so TCD 13 and HCD 5 give "Where TCD = 13 And HCD = 5".
    ''' </summary>
    Private Function Sql_Select_Set() As String
        Sql_Select_Set = "Select" &
        " KBN" &
        ",様式"
        Sql_Select_Set = Sql_Select_Set & " From CHERR"
        Sql_Select_Set = Sql_Select_Set & " Where TCD = " & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        Sql_Select_Set = Sql_Select_Set & "   And HCD = " & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        Sql_Select_Set = Sql_Select_Set & " Group By KBN,様式"
        Sql_Select_Set = Sql_Select_Set & " Order By KBN"
        Sql_Select_Set = Sql_Select_Set & ";"
    End Function
    Private Function Gamen_Set(ByVal Rd As OdbcDataReader) As Boolean

        '----- 画面クリア -----
        For j = 1 To 120
            ' The reset is repeated here, so only the slots filled below end up with an enabled
            ' detail button.
            CType(Me.Page.FindControl("KBN" & j.ToString("000")), TextBox).ReadOnly = True
            CType(Me.Page.FindControl("KBN" & j.ToString("000")), TextBox).Visible = False
            CType(Me.Page.FindControl("様式" & j.ToString("000")), TextBox).ReadOnly = True
            CType(Me.Page.FindControl("正誤" & j.ToString("000")), TextBox).ReadOnly = True
            CType(Me.Page.FindControl("詳細" & j.ToString("000")), Button).Enabled = False
            CType(Me.Page.FindControl("詳細" & j.ToString("000")), Button).ForeColor = Color.Gray
        Next

        '----- 明細 -----
        Dim i As Integer = 0
        ' The counter i is increased before each fill, so row 1 goes to slot 001; a 121st row
        ' finds no control, and the exception goes to the handler in Data_Set.
        Do Until Rd.Read() = False
            i = i + 1
            CType(Me.Page.FindControl("KBN" & i.ToString("000")), TextBox).Text = Rd("KBN")
            CType(Me.Page.FindControl("様式" & i.ToString("000")), TextBox).Text = Rd("様式")
            CType(Me.Page.FindControl("詳細" & i.ToString("000")), Button).Enabled = True
            CType(Me.Page.FindControl("詳細" & i.ToString("000")), Button).ForeColor = Color.Black

            ' The same prefecture and insurer, narrowed to the current row's KBN, form the
            ' condition for the mark lookups.
            Dim str As String = "TCD=" & gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ & " And HCD=" & gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ & " And KBN=" & Rd("KBN")
            ' The first cm.Exist call that succeeds decides the mark, tried in the order × then △,
            ' otherwise ○; so a KBN that matches both shows ×.
            If cm.Exist(1, "×", "CHERR", "正誤", str) Then
                CType(Me.Page.FindControl("正誤" & i.ToString("000")), TextBox).Text = "×"
            ElseIf cm.Exist(1, "△", "CHERR", "正誤", str) Then
                CType(Me.Page.FindControl("正誤" & i.ToString("000")), TextBox).Text = "△"
            Else
                CType(Me.Page.FindControl("正誤" & i.ToString("000")), TextBox).Text = "○"
            End If
        Loop
        Return True
    End Function
    ''' <summary>
    ''' One handler serves all 120 detail buttons and tells them apart only by the button ID.
    ''' </summary>
    Private Sub 詳細_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 詳細001.Click, 詳細002.Click, 詳細003.Click, 詳細004.Click, 詳細005.Click, 詳細006.Click, 詳細007.Click, 詳細008.Click, 詳細009.Click, 詳細010.Click, 詳細011.Click, 詳細012.Click, 詳細013.Click, 詳細014.Click, 詳細015.Click, 詳細016.Click, 詳細017.Click, 詳細018.Click, 詳細019.Click, 詳細020.Click, 詳細021.Click, 詳細022.Click, 詳細023.Click, 詳細024.Click, 詳細025.Click, 詳細026.Click, 詳細027.Click, 詳細028.Click, 詳細029.Click, 詳細030.Click, 詳細031.Click, 詳細032.Click, 詳細033.Click, 詳細034.Click, 詳細035.Click, 詳細036.Click, 詳細037.Click, 詳細038.Click, 詳細039.Click, 詳細040.Click, 詳細041.Click, 詳細042.Click, 詳細043.Click, 詳細044.Click, 詳細045.Click, 詳細046.Click, 詳細047.Click, 詳細048.Click, 詳細049.Click, 詳細050.Click, 詳細051.Click, 詳細052.Click, 詳細053.Click, 詳細054.Click, 詳細055.Click, 詳細056.Click, 詳細057.Click, 詳細058.Click, 詳細059.Click, 詳細060.Click, 詳細061.Click, 詳細062.Click, 詳細063.Click, 詳細064.Click, 詳細065.Click, 詳細066.Click, 詳細067.Click, 詳細068.Click, 詳細069.Click, 詳細070.Click, 詳細071.Click, 詳細072.Click, 詳細073.Click, 詳細074.Click, 詳細075.Click, 詳細076.Click, 詳細077.Click, 詳細078.Click, 詳細079.Click, 詳細080.Click, 詳細081.Click, 詳細082.Click, 詳細083.Click, 詳細084.Click, 詳細085.Click, 詳細086.Click, 詳細087.Click, 詳細088.Click, 詳細089.Click, 詳細090.Click, 詳細091.Click, 詳細092.Click, 詳細093.Click, 詳細094.Click, 詳細095.Click, 詳細096.Click, 詳細097.Click, 詳細098.Click, 詳細099.Click, 詳細100.Click, 詳細101.Click, 詳細102.Click, 詳細103.Click, 詳細104.Click, 詳細105.Click, 詳細106.Click, 詳細107.Click, 詳細108.Click, 詳細109.Click, 詳細110.Click, 詳細111.Click, 詳細112.Click, 詳細113.Click, 詳細114.Click, 詳細115.Click, 詳細116.Click, 詳細117.Click, 詳細118.Click, 詳細119.Click, 詳細120.Click
        ' The last three characters of the ID give the slot, so 詳細042 gives 42, which is formatted
        ' back to "042" to find the hidden KBN box of the same row.
        Dim cnt As Integer = modString.Right(TryCast(sender, Button).ID, 3)
        ' The check kind is kept, the row's KBN goes into gikbn2 and gskbn3 is cleared, and the
        ' structure is stored back in the session before the print window opens with P=ERR2.
        pm.gskbn1 = gskbn1
        pm.gikbn2 = CType(Me.Page.FindControl("KBN" & cnt.ToString("000")), TextBox).Text
        pm.gskbn3 = ""
        Session("Param") = pm
        Call Window_Open("MPRINT.aspx?P=ERR2", "エラー印刷")
    End Sub
End Class
