' Partial ASP.NET page; each instance starts with nine empty strings, a new ClsCommon and a
' Param_Struct.
Partial Public Class 基022F1続画
    Inherits System.Web.UI.Page

    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

    Public Sub New()
    End Sub

End Class
