' Page class fields: a nine-element empty-string array, plus ClsCommon and Param_Struct objects
' created per page instance.
Partial Public Class 基021画
    Inherits System.Web.UI.Page

    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Dim cm As New ClsCommon()
    Dim pm As New ClsCommon.Param_Struct

End Class
