Imports System.Data.Odbc

Public Class Login
    Inherits System.Web.UI.Page
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer                  '//都道府県番号
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer                     '//保険者番号
    Dim gﾈﾝｹﾞﾂ As Date                              '//請求年月
    Dim gﾈﾝﾄﾞ As Date                               '//請求年度
    Dim gdiv As Integer                             '//事業所台帳分割番号
    Dim gikbn1 As Integer, gikbn2 As Integer, gikbn3 As Integer             '//文字入力可能フラグ
    Dim gskbn1 As String, gskbn2 As String, gskbn3 As String               '//文字入力可能フラグ設定文字列
    Dim gchkkey As String
    Dim gupdchk(8) As String

    ''' <summary>
    ''' Refer, SanitizeSQL and LogWrite calls on this page all go through this one instance.
    ''' </summary>
    Dim cm As New ClsCommon                         '//共通クラス
    ''' <summary>
    ''' LoginChk fills this and stores it in Session("Param") for the screens reached after login.
    ''' </summary>
    Dim pm As ClsCommon.Param_Struct = Nothing      '処理フラグ構造体
    Dim hcd As Integer

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack = False Then
            ' The window is closed in the browser, so btnEnd_Click has nothing to do on the
            ' server.
            btnEnd.Attributes("OnClick") = "window.close()"
            txtUser.Text = ""
            txtPswd.Text = ""
            lblMess.Text = ""
            hcd = 0
            ' Drops any earlier login on each fresh visit. ASP.NET applies Abandon only after the
            ' request ends, so Session values can still be read below.
            Session.Abandon()

            '//タイムアウトからの遷移なのか？
            If Request.QueryString("mode") = "timeout" Then
                lblMess.Text = "ログインして下さい。"
                Dim USERIP As String = System.Web.HttpContext.Current.Request.UserHostAddress
                Dim BROWSER As String = Request.Browser.Browser + Request.Browser.Version
                Dim SSID As String = Session.SessionID
                Dim USER As String = ""
                '//セッション情報が破棄されていおり空白の場合がある為の条件
                If Not Session("USERID") Is Nothing Then
                    USER = Session("USERID")
                End If
                Dim log As String
                ' The fields are space-separated key=value pairs, and USER is left blank when the
                ' session holds none.
                log = "USERIP=" + USERIP + " BROWSER=" + BROWSER + " SSID=" + SSID + " USER=" + USER
                cm.LogWrite(log + " Longin_timeout")
            End If
            txtUser.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Records kbn 1 before going to the menu. Passing False lets the current request finish
    ''' instead of ending the response at once.
    ''' </summary>
    Protected Sub btnLogin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLogin.Click
        '' 3. IDとパスワードの照合
        If LoginChk() Then
            Log_Put("1")
            Response.Redirect("KLMENU.aspx", False)
        End If
    End Sub

    ''' <summary>
    ''' Runs the same check as a login, but records kbn 2 and moves to the password change page,
    ''' ending the response.
    ''' </summary>
    Protected Sub btnUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdate.Click
        If LoginChk() Then
            Log_Put("2")
            Response.Redirect("Login2.aspx")
        End If
    End Sub

    Protected Sub btnEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnd.Click
    End Sub

    ''' <summary>
    ''' Checks run in this order: ID filled, ID characters, password filled, password characters,
    ''' stored password found, then match. It stops at the first failure with a message and focus on
    ''' the field. Only when all pass does it fill the session and cookie and return True. An
    ''' exception shows its message and leaves the default False.
    ''' </summary>
    Private Function LoginChk() As Boolean
        LoginChk = False
        Dim passwd As String = ""
        Try
            lblMess.Text = ""

            ''IDチェック
            If txtUser.Text = "" Then
                Beep()
                lblMess.Text = "ユーザＩＤを入力してください。"
                txtUser.Focus()
                Exit Function

            ElseIf txtUser.Text.IndexOf("'") >= 0 Or txtUser.Text.IndexOf(";") >= 0 Then
                lblMess.Text = "禁則文字( ’ or ；)は使用出来ません。"
                txtUser.Focus()
                Exit Function
            End If

            ''パスワードチェック
            If txtPswd.Text = "" Then
                Beep()
                lblMess.Text = "パスワードを入力してください。"
                txtPswd.Focus()
                Exit Function

            ElseIf txtPswd.Text.IndexOf("'") >= 0 Or txtPswd.Text.IndexOf(";") >= 0 Then
                lblMess.Text = "禁則文字( ’ or ；)は使用出来ません。"
                txtPswd.Focus()
                Exit Function
            End If

            ''ユーザIDのパスワード取り出し
            passwd = cm.Refer("kluser", "pass", "id = '" & txtUser.Text & "'", "klkyo")

            ''認証判定
            If passwd = "" Then
                Beep()
                lblMess.Text = "正しいユーザＩＤを入力してください。"
                txtUser.Focus()
                Exit Function

            ElseIf txtPswd.Text <> passwd Then
                Beep()
                lblMess.Text = "正しいパスワードを入力してください。"
                txtPswd.Focus()
                Exit Function
            End If

            ''保健者、都道府県取り出し
            gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = cm.Refer("kluser", "hcd", "id = '" & txtUser.Text & "'", "klkyo")
            gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = cm.Refer("kluser", "tcd", "id = '" & txtUser.Text & "'", "klkyo")

            ''各画面で扱う変数をまとめます
            pm.gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ = gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ
            pm.gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ = gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ
            ' The remaining fields are reset, so a new login starts with no year, division or
            ' input flags from an earlier session.
            pm.gﾈﾝｹﾞﾂ = Nothing
            pm.gﾈﾝﾄﾞ = Nothing
            pm.gdiv = 0
            pm.gikbn1 = 0
            pm.gikbn2 = 0
            pm.gikbn3 = 0
            pm.gskbn1 = ""
            pm.gskbn2 = ""
            pm.gskbn3 = ""

            '処理フラグ構造体情報をセッションに登録
            Session("Param") = pm

            ' Login2 reads this key both to detect a lost session and to choose the row whose
            ' password it changes.
            Session("USERID") = cm.SanitizeSQL(txtUser.Text)

            lblMess.Text = ""

            '//クッキーにユーザID書き込み
            '//有効期間：1日
            Response.Cookies("klparam").Value = ClsCommon2.引数署名(cm.SanitizeSQL(txtUser.Text))        '//ログインユーザーＩＤ
            Response.Cookies("klparam").Expires = DateTime.Now.AddDays(1)

            Return True

        Catch ex As Exception
            lblMess.Text = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Writes one KLLOGIN row with the typed ID, the user's name from kluser, the kind flag and the
    ''' database time. Each apostrophe in the name is doubled, so x'y is sent as 'x''y'. Returns
    ''' True only after the insert and disconnect finish, though both callers ignore the result.
    ''' </summary>
    Private Function Log_Put(ByVal pKbn As String) As Boolean                   '//ログイン記録
        '// pKbn 1:ログイン 2:パスワード更新
        Log_Put = False
        Dim sqlstr As String = ""
        Dim odbc As New OdbcDbIf
        Dim detp As Boolean = False

        sqlstr = "INSERT INTO KLLOGIN ("            '//更新
        sqlstr = sqlstr & " id"
        sqlstr = sqlstr & ",name"
        sqlstr = sqlstr & ",kbn"
        sqlstr = sqlstr & ",date"
        sqlstr = sqlstr & ")"
        sqlstr = sqlstr & " VALUES("

        sqlstr = sqlstr & " '" & txtUser.Text & "'"         'id
        sqlstr = sqlstr & ",'" & Replace(cm.Refer("kluser", "name", "id = '" & txtUser.Text & "'", "klkyo"), "'", "''") & "'" 'name
        sqlstr = sqlstr & ",'" & pKbn & "'"            'kbn
        sqlstr = sqlstr & ", now()"                    'date
        sqlstr = sqlstr & ");"

        Try
            'hcd共通DB接続
            odbc.Connect("klkyo", "kokuho", "DB_PASSWORD", -1)
            ' Set only once Connect succeeds, so the Catch block disconnects only a connection
            ' that was opened.
            detp = True
            odbc.ExecuteSql(sqlstr, -1)
            odbc.Disconnect()
            Log_Put = True

        Catch ex As Exception
            ' A failure is shown on the page but does not stop the redirect that follows in the
            ' caller.
            lblMess.Text = ex.Message
            '//ファイルCloseされていない場合Close
            If detp Then
                odbc.Disconnect()
            End If

        End Try
    End Function
End Class
