' Partial ASP.NET page class adding fields that each page instance holds.
Partial Public Class 基023F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Nine entries, each starting empty.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

End Class
