''' <summary>The portal (005_ALLANEX): login, password change, KLMENU, the error page.</summary>
<Collection("Site")>
Public Class PortalTests

    ''' <summary>
    ''' Loads the login page first so the post carries that page's hidden state fields, then presses
    ''' btnLogin; the returned session holds whatever page the site finally answered with, after
    ''' redirects.
    ''' </summary>
    Private Shared Function Login(user As String, pass As String) As WebClientSession
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        s.Post(New Dictionary(Of String, String) From {{"txtUser", user}, {"txtPswd", pass}}, "btnLogin")
        Return s
    End Function

    <Fact>
    Public Sub Login_RightPasswordReachesMenuAndIsLogged_WrongOrEmptyIsRefused()
        ' Counts the kbn '1' rows before any attempt, so the final check proves that the two
        ' refused attempts add no such row and that the right password adds exactly one.
        Dim before = CInt(SiteFixture.Scalar("klkyo", "SELECT count(*) FROM kllogin WHERE id = 'hoken001' AND kbn = '1'"))
        Dim s = Login("hoken001", "wrong")
        Assert.Equal("正しいパスワードを入力してください。", s.Value("lblMess"))
        ' Posts back from the refusal page on the same session; the password is non-empty, so the
        ' message can only come from the empty user ID.
        s.Post(New Dictionary(Of String, String) From {{"txtUser", ""}, {"txtPswd", "x"}}, "btnLogin")
        Assert.Equal("ユーザＩＤを入力してください。", s.Value("lblMess"))

        ' Login starts a fresh WebClientSession, so this attempt does not post from the refused
        ' page.
        s = Login("hoken001", "pass001")
        Assert.EndsWith("/KLKYO/KLMENU.aspx", s.Url.AbsolutePath)
        Assert.Equal(before + 1, CInt(SiteFixture.Scalar("klkyo", "SELECT count(*) FROM kllogin WHERE id = 'hoken001' AND kbn = '1'")))
    End Sub

    <Fact>
    Public Sub PasswordChange_StoresTheNewPassword_RefusesTwoDifferentOnesAndOnesLoginRefuses()
        ' Deleting before inserting makes the test repeatable: the password starts as old1
        ' whatever an earlier run stored.
        SiteFixture.Execute("klkyo", "DELETE FROM kluser WHERE id = 'pwtest'; INSERT INTO kluser (id, pass, name, tcd, hcd) VALUES ('pwtest', 'old1', 'テスト', 13, 1);")
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        ' btnUpdate, not btnLogin, leads to Login2 with the user ID carried over, which the next
        ' assertion checks.
        s.Post(New Dictionary(Of String, String) From {{"txtUser", "pwtest"}, {"txtPswd", "old1"}}, "btnUpdate")
        Assert.EndsWith("/Login2.aspx", s.Url.AbsolutePath)
        Assert.Equal("pwtest", s.Value("txtUser"))

        s.Post(New Dictionary(Of String, String) From {{"txtPswd1", "new1"}, {"txtPswd2", "new2"}}, "btnUpdate")
        Assert.Equal("パスワードが一致しません。", s.Value("lblMess"))
        ' A refused change must leave the stored password untouched, checked in the database and
        ' not only by the message.
        Assert.Equal("old1", SiteFixture.Scalar("klkyo", "SELECT pass FROM kluser WHERE id = 'pwtest'"))
        ' The semicolon is one of the characters the message forbids, and both entries match, so
        ' only that rule can refuse it.
        s.Post(New Dictionary(Of String, String) From {{"txtPswd1", "new;1"}, {"txtPswd2", "new;1"}}, "btnUpdate")
        Assert.Equal("禁則文字( ’ or ；)は使用出来ません。", s.Value("lblMess"))
        Assert.Equal("old1", SiteFixture.Scalar("klkyo", "SELECT pass FROM kluser WHERE id = 'pwtest'"))

        s.Post(New Dictionary(Of String, String) From {{"txtPswd1", "new1"}, {"txtPswd2", "new1"}}, "btnUpdate")
        Assert.EndsWith("/KLMENU.aspx", s.Url.AbsolutePath)
        Assert.Equal("new1", SiteFixture.Scalar("klkyo", "SELECT pass FROM kluser WHERE id = 'pwtest'"))
        ' A separate login with the new password proves the change works for login as well as in
        ' the table.
        Assert.EndsWith("/KLMENU.aspx", Login("pwtest", "new1").Url.AbsolutePath)
    End Sub

    <Fact>
    Public Sub Menu_FillsTheListsAndEnablesTheUsersParts_EndReturnsToLogin()
        ' This user's row sets allanex to '1'; the checks below expect btnJit enabled and btnGetu
        ' disabled for it.
        SiteFixture.Execute("klkyo", "DELETE FROM kluser WHERE id = 'menutest'; INSERT INTO kluser (id, pass, name, tcd, hcd, allanex) VALUES ('menutest', 'm1', 'テスト', 13, 1, '1');")
        Dim s = Login("menutest", "m1")
        Assert.Equal("東京都", s.Value("lbTodoufuken"))
        Assert.Equal(12, s.Options("dlTuki").Count)
        ' Options returns the option text as Key and its value as Value, so the fiscal-year
        ' entry's value must begin with that year's first date.
        Assert.Contains(s.Options("dlNendo"), Function(o) o.Key = "令和 6 年度" AndAlso o.Value.StartsWith("2024/01/01"))
        Assert.Equal({"一番市"}, s.Options("dlHokensya").Select(Function(o) o.Key).ToArray())
        Assert.False(s.IsDisabled("btnJit"))
        Assert.True(s.IsDisabled("btnGetu"))
        ' Every button shows its caption: its image draws the alt text; a disabled one is dimmed.
        Dim img As New WebClientSession()
        ' A second session fetches the images so that s keeps the menu page for the btnEnd post
        ' below; each src is resolved from /KLKYO/, because a leading slash makes Get start at the
        ' site root.
        For Each m As Match In Regex.Matches(s.Html, "<input type=""image""[^>]*>")
            img.Get("/KLKYO/" & Regex.Match(m.Value, "src=""([^""]*)""").Groups(1).Value)
            Assert.Contains(">" & Regex.Match(m.Value, "alt=""([^""]*)""").Groups(1).Value & "<", Encoding.UTF8.GetString(img.Bytes))
        Next
        ' Checks the page's own style rule for the aspNetDisabled class, which IsDisabled also
        ' accepts as a sign of a disabled button.
        Assert.Matches("\.aspNetDisabled\s*{\s*opacity", s.Html)

        ' Nothing posts the form's fields unchanged; imageButton sends btnEnd.x and btnEnd.y, as a
        ' browser does for a clicked image.
        s.Post(Nothing, imageButton:="btnEnd")
        Assert.EndsWith("/KLKYO/Login.aspx", s.Url.AbsolutePath)
    End Sub

    <Fact>
    Public Sub UnhandledError_LogsOneLineAndLandsOnComErr()
        Dim logDir = Path.Combine(SiteFixture.RunDir, "log")
        ' A lambda, so each call rereads today's KL-yyyyMMdd.log files and sums their ERROR= lines
        ' across every matching file in the log directory.
        Dim LogLines = Function() Directory.GetFiles(logDir).Where(Function(f) f.EndsWith("KL-" & Date.Now.ToString("yyyyMMdd") & ".log")).Sum(Function(f) File.ReadAllLines(f).Count(Function(l) l.Contains("ERROR=")))
        Dim before = LogLines()
        Dim s As New WebClientSession()
        s.Get("KLKYO/Login.aspx")
        ' Replacing the page's __VIEWSTATE with an invalid value makes the postback fail on the
        ' server, which drives the unhandled-error path.
        s.Post(New Dictionary(Of String, String) From {{"__VIEWSTATE", "broken!"}, {"txtUser", "hoken001"}, {"txtPswd", "pass001"}}, "btnLogin")
        Assert.EndsWith("/KLKYO/ComErr.aspx", s.Url.AbsolutePath)
        Assert.Contains("ログインし直して下さい。", s.Text)
        Assert.Equal(before + 1, LogLines())

        ' A page that is not there runs without session state: it is logged and lands on ComErr too.
        s.Get("/KLKYO/nothere.aspx")
        ' Reaching this assertion means the missing page was answered with a redirect, since
        ' SendOnce throws when the final status is 400 or more.
        Assert.EndsWith("/KLKYO/ComErr.aspx", s.Url.AbsolutePath)
        Assert.Equal(before + 2, LogLines())
    End Sub
End Class
