' ASP.NET page partial class holding a nine-slot string array and ClsCommon helpers.
Partial Public Class ERR様
    Inherits System.Web.UI.Page

    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    Dim pm As New ClsCommon.Param_Struct

    Public Sub New()
    End Sub
End Class
