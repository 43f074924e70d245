''' <summary>
''' Lets a logged-in user change their password. The page needs Session("USERID") from Login, or it
''' redirects back with mode=timeout. It shows that ID and checks the two new entries. Pswd_Update
''' then writes the new value to kluser for that session ID, and the user moves on to the menu.
''' Messages go to lblMess, and checking stops at the first failure.
''' </summary>
Public Class Login2
    Inherits System.Web.UI.Page
    Dim cm As New ClsCommon                                 '//共通クラス

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' In VB, Nothing in the session compares equal to an empty string, so a missing key also
        ' redirects, and the redirect ends the response.
        If Session("USERID") = "" Then
            Response.Redirect("login.aspx?mode=timeout")
        End If

        If IsPostBack = False Then

            txtUser.Text = ""
            txtPswd1.Text = ""
            txtPswd2.Text = ""
            lblMess.Text = ""

            txtPswd1.Focus()

            txtUser.Text = Session("USERID")

        End If
    End Sub

    Protected Sub btnUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdate.Click
        If txtUser.Text <> "" Then
            lblMess.Text = ""

            If txtPswd1.Text = "" Then
                Beep()
                lblMess.Text = "新パスワードを入力してください。"
                txtPswd1.Focus()
                Exit Sub
            End If

            If txtPswd2.Text = "" Then
                Beep()
                lblMess.Text = "新パスワード（確認のため再入力）を入力してください。"
                txtPswd2.Focus()
                Exit Sub
            End If

            ' Checks run as filled, filled, matching, then allowed characters, so a mismatch is
            ' reported before a bad character.
            If txtPswd1.Text <> txtPswd2.Text Then
                Beep()
                lblMess.Text = "パスワードが一致しません。"
                txtPswd2.Focus()
                Exit Sub
            End If

            ' Login refuses these characters, so a password holding them could never be used.
            If txtPswd1.Text.IndexOf("'") >= 0 Or txtPswd1.Text.IndexOf(";") >= 0 Then
                Beep()
                lblMess.Text = "禁則文字( ’ or ；)は使用出来ません。"
                txtPswd1.Focus()
                Exit Sub
            End If

            If Pswd_Update() Then
                Response.Redirect("KLMENU.aspx")
            End If

        End If
    End Sub

    Protected Sub BtnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnBack.Click
        Response.Redirect("login.aspx")
    End Sub

    ''' <summary>
    ''' The WHERE clause uses the session ID with apostrophes doubled, not the text box. A zero
    ''' result from ExecuteSql5 is reported as not updated and returns False.
    ''' </summary>
    Private Function Pswd_Update() As Boolean 'パスワード更新
        Pswd_Update = False
        Dim sqlstr As String = ""
        Dim odbc As New OdbcDbIf
        Dim detp As Boolean = False

        sqlstr = "update kluser set"    '//更新
        sqlstr = sqlstr & " pass = '" & cm.SanitizeSQL(txtPswd1.Text) & "'"    'パスワード
        sqlstr = sqlstr & ",udate = now() "    '更新日
        sqlstr = sqlstr & "where id = '" & Replace(CStr(Session("USERID")), "'", "''") & "';"

        Try
            'hcd共通DB接続
            odbc.Connect("klkyo", "kokuho", "DB_PASSWORD", -1)
            ' Marks the connection as open so the Catch block disconnects only then.
            detp = True
            If odbc.ExecuteSql5(sqlstr, -1) = 0 Then
                lblMess.Text = "更新出来ませんでした。"
            Else
                Pswd_Update = True
            End If
            odbc.Disconnect()

        Catch ex As Exception
            lblMess.Text = ex.Message
            '//ファイルCloseされていない場合Close
            If detp Then
                odbc.Disconnect()
            End If
        End Try

    End Function

End Class
