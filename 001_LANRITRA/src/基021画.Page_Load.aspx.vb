' Code-behind for a page that reads a single database row into its form. On first load it restores
' values that an earlier step put in the "Param" session object, builds a check key, locks many
' fields, fills the header and loads the row. The two overloads of Data_Set differ in who owns the
' connection: the parameterless one opens and closes its own and reports errors on screen, while
' the other uses a caller's connection and rethrows after logging. Data_Update stamps a new value
' into the shared "UpdChk" session array and saves it back only after its update touches at least
' one row.
Option Explicit On

Imports System.Data
Imports System.Data.Odbc
Imports System.Reflection
Imports System.Web

Partial Public Class 基021画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, postbacks included, so the session restore and check key are rebuilt
    ''' each time, while control setup and data loading happen only on the first GET.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With no "Param" in session, the user is sent to the login page in timeout mode.
        ' Response.Redirect ends the response by default, so the pm reads below are not reached.
        If Session("Param") Is Nothing Then
            Response.Redirect("../KLKYO/login.aspx?mode=timeout")
        Else
            pm = Session("Param")
        End If

        '  セッション情報復元
        guserid = pm.guserid
        gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
        gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
        gﾈﾝｹﾞﾂ = pm.gﾈﾝｹﾞﾂ
        gﾈﾝﾄﾞ = pm.gﾈﾝﾄﾞ
        gdiv = pm.gdiv
        gmenu = pm.gmenu
        gikbn1 = pm.gikbn1
        gikbn2 = pm.gikbn2
        gikbn3 = pm.gikbn3
        gskbn1 = pm.gskbn1
        gskbn2 = pm.gskbn2
        gskbn3 = pm.gskbn3
        ' The key joins fixed-width parts: 4 year digits, 6 year-month digits, then the three
        ' numbers zero-padded to 2, 3 and 2 digits (7 gives "07", 7 gives "007", 12 gives "12"),
        ' 17 characters in all. A number wider than its pad is not cut, so 123 with "d2" stays
        ' "123" and lengthens the key.
        gchkkey = gﾈﾝﾄﾞ.ToString("yyyy") + gﾈﾝｹﾞﾂ.ToString("yyyyMM") + gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("d2") + gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("d3") + gdiv.ToString("d2")
        ' gupdchk is set only when the session holds "UpdChk". Data_Update writes indexes 0 and 1,
        ' so it needs this array to be present with at least two elements.
        If Not Session("UpdChk") Is Nothing Then
            gupdchk = CType(Session("UpdChk"), String())
        End If

        ' Control setup runs once. ReadOnly flags, client attributes and the OnClientClick value
        ' are kept in view state across postbacks.
        If Not IsPostBack Then
            戻るボタン.OnClientClick = "return confirm('データの登録がされていません。よろしいですか？');"

            ' When gLock is 1 the page is view-only: the register and check buttons are hidden and
            ' the back button's confirm prompt is removed.
            If pm.gLock = 1 Then
                登録ボタン.Visible = False
                ﾁｪｯｸボタン.Visible = False
                戻るボタン.OnClientClick = ""
            End If

            ' These fields are shown but cannot be edited. The existing remark on H022 notes that
            ' without ReadOnly it could still be selected by clicking.
            NENDO.Visible = False
            H016.ReadOnly = True
            H022.ReadOnly = True 'クリックしても選択可能となる為ReadOnly追加
            H016A.ReadOnly = True
            H020.ReadOnly = True
            H016B.ReadOnly = True
            H026.ReadOnly = True
            H026A.ReadOnly = True
            H030.ReadOnly = True
            H026B.ReadOnly = True
            H100.ReadOnly = True
            H093.ReadOnly = True
            H096.ReadOnly = True
            H099.ReadOnly = True
            H120.ReadOnly = True
            H113.ReadOnly = True
            H116.ReadOnly = True
            H119.ReadOnly = True
            H078.ReadOnly = True
            H079.ReadOnly = True
            H080.ReadOnly = True
            H088.ReadOnly = True
            H089.ReadOnly = True
            H090.ReadOnly = True
            H088A.ReadOnly = True
            H089A.ReadOnly = True
            H090A.ReadOnly = True
            H088B.ReadOnly = True
            H089B.ReadOnly = True
            H090B.ReadOnly = True
            H091.ReadOnly = True
            H092.ReadOnly = True
            H092A.ReadOnly = True
            H092B.ReadOnly = True
            H094.ReadOnly = True
            H095.ReadOnly = True
            H095A.ReadOnly = True
            H095B.ReadOnly = True
            H097.ReadOnly = True
            H098.ReadOnly = True
            H098A.ReadOnly = True
            H098B.ReadOnly = True
            H111.ReadOnly = True
            H112.ReadOnly = True
            H112A.ReadOnly = True
            H112B.ReadOnly = True
            H114.ReadOnly = True
            H115.ReadOnly = True
            H115A.ReadOnly = True
            H115B.ReadOnly = True
            H117.ReadOnly = True
            H118.ReadOnly = True
            H118A.ReadOnly = True
            H118B.ReadOnly = True

            入力フラグ.ReadOnly = True
            入力フラグ２.ReadOnly = True
            入力フラグ３.ReadOnly = True
            転記フラグ.ReadOnly = True

            入力フラグ.Visible = False
            入力フラグ２.Visible = False
            入力フラグ３.Visible = False
            転記フラグ.Visible = False

            ' On focus, the browser selects the box's whole text, so typing replaces the value
            ' instead of adding to it. Some boxes get this as well as ReadOnly above and can still
            ' be focused and selected.
            H013.Attributes.Add("onfocus", "this.select();")
            H014.Attributes.Add("onfocus", "this.select();")
            H015.Attributes.Add("onfocus", "this.select();")
            H016.Attributes.Add("onfocus", "this.select();")
            H022.Attributes.Add("onfocus", "this.select();")
            H011.Attributes.Add("onfocus", "this.select();")
            H012.Attributes.Add("onfocus", "this.select();")
            H013A.Attributes.Add("onfocus", "this.select();")
            H014A.Attributes.Add("onfocus", "this.select();")
            H015A.Attributes.Add("onfocus", "this.select();")
            H016A.Attributes.Add("onfocus", "this.select();")
            H017.Attributes.Add("onfocus", "this.select();")
            H018.Attributes.Add("onfocus", "this.select();")
            H019.Attributes.Add("onfocus", "this.select();")
            H020.Attributes.Add("onfocus", "this.select();")
            H013B.Attributes.Add("onfocus", "this.select();")
            H014B.Attributes.Add("onfocus", "this.select();")
            H015B.Attributes.Add("onfocus", "this.select();")
            H016B.Attributes.Add("onfocus", "this.select();")
            H041.Attributes.Add("onfocus", "this.select();")
            H023.Attributes.Add("onfocus", "this.select();")
            H024.Attributes.Add("onfocus", "this.select();")
            H025.Attributes.Add("onfocus", "this.select();")
            H026.Attributes.Add("onfocus", "this.select();")
            H023A.Attributes.Add("onfocus", "this.select();")
            H024A.Attributes.Add("onfocus", "this.select();")
            H025A.Attributes.Add("onfocus", "this.select();")
            H026A.Attributes.Add("onfocus", "this.select();")
            H027.Attributes.Add("onfocus", "this.select();")
            H028.Attributes.Add("onfocus", "this.select();")
            H029.Attributes.Add("onfocus", "this.select();")
            H030.Attributes.Add("onfocus", "this.select();")
            H023B.Attributes.Add("onfocus", "this.select();")
            H024B.Attributes.Add("onfocus", "this.select();")
            H025B.Attributes.Add("onfocus", "this.select();")
            H026B.Attributes.Add("onfocus", "this.select();")
            H056.Attributes.Add("onfocus", "this.select();")
            H057.Attributes.Add("onfocus", "this.select();")
            H058.Attributes.Add("onfocus", "this.select();")
            H059.Attributes.Add("onfocus", "this.select();")
            H060.Attributes.Add("onfocus", "this.select();")
            H071.Attributes.Add("onfocus", "this.select();")
            H078.Attributes.Add("onfocus", "this.select();")
            H079.Attributes.Add("onfocus", "this.select();")
            H080.Attributes.Add("onfocus", "this.select();")
            H081.Attributes.Add("onfocus", "this.select();")
            H088.Attributes.Add("onfocus", "this.select();")
            H089.Attributes.Add("onfocus", "this.select();")
            H090.Attributes.Add("onfocus", "this.select();")
            H081A.Attributes.Add("onfocus", "this.select();")
            H088A.Attributes.Add("onfocus", "this.select();")
            H089A.Attributes.Add("onfocus", "this.select();")
            H090A.Attributes.Add("onfocus", "this.select();")
            H081B.Attributes.Add("onfocus", "this.select();")
            H088B.Attributes.Add("onfocus", "this.select();")
            H089B.Attributes.Add("onfocus", "this.select();")
            H090B.Attributes.Add("onfocus", "this.select();")
            H091.Attributes.Add("onfocus", "this.select();")
            H092.Attributes.Add("onfocus", "this.select();")
            H092A.Attributes.Add("onfocus", "this.select();")
            H092B.Attributes.Add("onfocus", "this.select();")
            H094.Attributes.Add("onfocus", "this.select();")
            H095.Attributes.Add("onfocus", "this.select();")
            H095A.Attributes.Add("onfocus", "this.select();")
            H095B.Attributes.Add("onfocus", "this.select();")
            H097.Attributes.Add("onfocus", "this.select();")
            H098.Attributes.Add("onfocus", "this.select();")
            H098A.Attributes.Add("onfocus", "this.select();")
            H098B.Attributes.Add("onfocus", "this.select();")
            H100.Attributes.Add("onfocus", "this.select();")
            H093.Attributes.Add("onfocus", "this.select();")
            H096.Attributes.Add("onfocus", "this.select();")
            H099.Attributes.Add("onfocus", "this.select();")
            H111.Attributes.Add("onfocus", "this.select();")
            H112.Attributes.Add("onfocus", "this.select();")
            H112A.Attributes.Add("onfocus", "this.select();")
            H112B.Attributes.Add("onfocus", "this.select();")
            H114.Attributes.Add("onfocus", "this.select();")
            H115.Attributes.Add("onfocus", "this.select();")
            H115A.Attributes.Add("onfocus", "this.select();")
            H115B.Attributes.Add("onfocus", "this.select();")
            H117.Attributes.Add("onfocus", "this.select();")
            H118.Attributes.Add("onfocus", "this.select();")
            H118A.Attributes.Add("onfocus", "this.select();")
            H118B.Attributes.Add("onfocus", "this.select();")
            H120.Attributes.Add("onfocus", "this.select();")
            H113.Attributes.Add("onfocus", "this.select();")
            H116.Attributes.Add("onfocus", "this.select();")
            H119.Attributes.Add("onfocus", "this.select();")

            NENDO.Text = gﾈﾝﾄﾞ.ToString("yyyy/MM/dd")
            NENDO見出し.Text = cm.GetWareki(gﾈﾝﾄﾞ.ToString("yyyyMMdd")) + "年度　保険基盤安定負担金繰入金額算出基礎表（医療分）"
            ' The codes are zero-padded to match the key widths (7 becomes "07" and "007"), and
            ' that padded text is joined straight into the condition strings passed to cm.Refer.
            TCD.Text = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ.ToString("00")
            HCD.Text = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ.ToString("000")
            TNM.Text = cm.Refer("都道府県ﾏｽﾀ", "TNM", "TCD = " + TCD.Text, "")
            HNM.Text = cm.Refer("保険者マスタ", "HNM", "HCD = " + HCD.Text, "")

            ' データセット
            Data_Set()

            ' フォーカス
            Dim ctl_p As Object
            ' Only top-level controls and their direct children are searched. Exit For leaves only
            ' the inner loop, so each top-level control can supply one candidate, and the last
            ' Focus call made is the one that takes effect.
            For Each ctl_p In Me.Page.Controls
                Dim ctl_c As Object
                For Each ctl_c In ctl_p.Controls
                    ' The exact type name is compared, so a control whose type derives from
                    ' TextBox does not match. ReadOnly and Focus are late-bound calls on Object.
                    If ctl_c.GetType().ToString() = "System.Web.UI.WebControls.TextBox" Then
                        If ctl_c.Visible = True And ctl_c.ReadOnly = False Then
                            ctl_c.Focus()
                            Exit For
                        End If
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Opens its own connection, reads at most the first row of the query result and passes it to
    ''' Gamen_Set. It returns True even when no row comes back, which leaves the form as it was set
    ''' up. On any exception it cleans up, shows the message through JMsgBox and returns False.
    ''' </summary>
    Private Function Data_Set() As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQLCmd As String = ""
        Dim db As New OdbcDbIf
        Dim returnBoolean As Boolean = False

        SQLCmd = Sql_Select_Set()
        Try
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)

            dr = db.ExecuteSql2(SQLCmd, -1)
            ' Only the first row is read. Any further rows from the query are ignored.
            If dr.HasRows Then
                dr.Read()

                Gamen_Set(dr)
            End If

            db.Disconnect()
            dr.Dispose()

            returnBoolean = True
        Catch ex As Exception
            ' dr is still Nothing if the error came from Connect or ExecuteSql2, so it is disposed
            ' only when it was assigned.
            If dr IsNot Nothing Then dr.Dispose()
            db.Disconnect()
            JMsgBox("Data_Set", ex.Message)
        End Try

        Return returnBoolean
    End Function

    ''' <summary>
    ''' Same read as above, but on a connection the caller opened and still owns, so it neither
    ''' connects nor disconnects. Errors are logged with the client address, browser, user and
    ''' method name, then rethrown for the caller to handle.
    ''' </summary>
    Private Function Data_Set(ByVal db As OdbcDbIf) As Boolean
        Dim dr As OdbcDataReader = Nothing
        Dim SQLCmd As String = ""
        Dim returnBoolean As Boolean = False
        Dim method As String = MethodBase.GetCurrentMethod.Name

        SQLCmd = Sql_Select_Set()
        Try
            dr = db.ExecuteSql2(SQLCmd, -1)
            If dr.HasRows Then
                dr.Read()

                Gamen_Set(dr)
            End If

            dr.Dispose()

            returnBoolean = True
        Catch ex As Exception
            Dim ip As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, browser, guserid, "基021画", method, ex.Source, ex.Message))
            Throw ex
        End Try

        Return returnBoolean
    End Function

    ''' <summary>
    ''' Uses the caller's connection and changes session state only on success. A failed or zero-row
    ''' update leaves "UpdChk" in session unchanged, and the exception reaches the caller.
    ''' </summary>
    Private Function Data_Update(ByVal db As OdbcDbIf) As Boolean
        Dim SQLCmd As String = ""
        Dim returnBoolean As Boolean = False
        Dim method As String = MethodBase.GetCurrentMethod.Name
        Dim dtNow As DateTime = DateTime.Now

        ' "yyyy/MM/dd HH:mm:ss" gives 19 characters, and the millisecond count is appended with no
        ' padding.
        gupdchk(0) = dtNow.ToString("yyyy/MM/dd HH:mm:ss") & dtNow.Millisecond
        ' Keeping 20 characters keeps only the first digit of the milliseconds: 457 becomes "4",
        ' and both 5 and 56 become "5". This assumes gupdchk holds an array with at least two
        ' elements.
        gupdchk(0) = gupdchk(0).Substring(0, 20)

        Try
            SQLCmd = Sql_Update_Set_01()
            ' An update that affects zero rows is treated as another user having already processed
            ' the record, and it is raised as an error telling the user to go back to the menu.
            If db.ExecuteSql5(SQLCmd, -1) = 0 Then
                Throw New Exception("他のユーザが処理しました。メニューに戻ってください。")
            End If

            ' After a successful update both slots hold the new stamp. Writing the array back to
            ' session carries it to later requests.
            gupdchk(1) = gupdchk(0)
            Session("UpdChk") = gupdchk

            returnBoolean = True
        Catch ex As Exception
            Dim ip As String = System.Web.HttpContext.Current.Request.UserHostAddress
            Dim browser As String = Request.Browser.Browser + Request.Browser.Version
            cm.LogWrite(String.Format(cm.ErrorLogMessageFormat, ip, browser, guserid, "基021画", method, ex.Source, ex.Message))
            Throw ex
        End Try

        Return returnBoolean
    End Function


End Class
