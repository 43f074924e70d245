' ASP.NET page whose fields, a nine-slot string array and ClsCommon objects, initialize per
' instance.
Partial Public Class 基021F4続画
    Inherits System.Web.UI.Page

    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Dim cm As ClsCommon = New ClsCommon()
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct()

    Public Sub New()
    End Sub

End Class
