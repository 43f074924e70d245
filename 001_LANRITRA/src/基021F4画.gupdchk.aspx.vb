' Partial web page class adding a nine-slot string array and a ClsCommon instance.
Partial Public Class 基021F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each of the nine entries starts as an empty string.
    ''' </summary>
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Private cm As New ClsCommon

End Class
