' ASP.NET page partial class holding nine empty check strings, a ClsCommon instance and its
' parameter structure.
Partial Public Class 基024F3画
    Inherits System.Web.UI.Page

    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""} '更新前チェック配列
    Dim cm As New ClsCommon()
    Dim pm As New ClsCommon.Param_Struct

    Public Sub New()
    End Sub
End Class
