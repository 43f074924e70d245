''' <summary>
''' Shows a fixed two-line message telling the user to press the back button and log in again, and
''' the button click redirects to the login page with mode=error in the query string.
''' </summary>
Public Class ComErr
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblMess1.Text = "戻るボタンを押下して"
        lblMess2.Text = "ログインし直して下さい。"
    End Sub

    Protected Sub 戻るボタン_Click(sender As Object, e As EventArgs) Handles 戻るボタン.Click
        Response.Redirect("../KLKYO/login.aspx?mode=error")

    End Sub

End Class
