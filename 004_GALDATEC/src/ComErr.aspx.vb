' Shows a fixed message telling the user to press the back button and log in again; the button
' then sends them to the login page with mode=error.
Imports Microsoft.AspNet.Identity
Imports Microsoft.AspNet.Identity.Owin
Imports System.Web.Security.AntiXss
Imports System.Web.UI

Public Class ComErr
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblMess1.Text = "戻るボタンを押下して"
        lblMess2.Text = "ログインし直して下さい。"

    End Sub

    Protected Sub 戻るボタン_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 戻るボタン.Click
        Response.Redirect("../KLKYO/login.aspx?mode=error")
    End Sub

End Class
