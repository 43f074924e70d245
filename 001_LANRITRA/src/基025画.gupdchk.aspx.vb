' Adds two page-level fields to the partial web form class: a nine-slot string array and a
' ClsCommon instance.
Partial Public Class 基025画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' All nine elements start as empty strings rather than Nothing.
    ''' </summary>
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Private cm As New ClsCommon
End Class
