''' <summary>
''' Error page that tells the user to press the back button and log in again, and when that button
''' is clicked redirects to the login page with mode=error in the query string.
''' </summary>
Public Class ComErr
    Inherits System.Web.UI.Page

    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents lblTitle As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblMess1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblMess2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents 戻るボタン As Global.System.Web.UI.WebControls.Button
    Protected WithEvents DummySubmitButton As Global.System.Web.UI.WebControls.Button

    ''' <summary>
    ''' The messages are set on every request, postbacks included, so the labels always show them.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblMess1.Text = "戻るボタンを押下して"
        lblMess2.Text = "ログインし直して下さい。"

    End Sub

    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 戻るボタン.Click
        Response.Redirect("../KLKYO/login.aspx?mode=error")
    End Sub

End Class
