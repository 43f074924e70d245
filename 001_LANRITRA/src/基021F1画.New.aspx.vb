' Partial web page class holding a nine-element empty-string array, a ClsCommon instance and its
' Param_Struct.
Partial Public Class 基021F1画
    Inherits System.Web.UI.Page

    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    Private cm As New ClsCommon
    Private pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct

    Public Sub New()
    End Sub

End Class
