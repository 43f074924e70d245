''' <summary>
''' Backs a page whose load event runs no code at all.
''' </summary>
Public Class About
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

    End Sub

End Class
