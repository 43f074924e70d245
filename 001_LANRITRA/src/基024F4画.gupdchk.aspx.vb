' Adds a nine-entry string array and a common helper instance to the page.
Partial Public Class 基024F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Valid indexes run 0 through 8, all starting empty.
    ''' </summary>
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
#Region "Business Common variable(ﾃﾞｰﾀﾓｼﾞｭｰﾙ様=|)"

    Private cm As New ClsCommon

#End Region

End Class
