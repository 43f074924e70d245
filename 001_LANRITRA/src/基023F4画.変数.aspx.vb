' Declares private page fields shared by this partial class's other parts; each request gets a
' fresh page instance, so values don't persist.
Imports System.Data.SqlClient
Imports System.Web.UI

Partial Public Class 基023F4画
    Inherits System.Web.UI.Page

    Dim gﾈﾝｹﾞﾂ As Date
    Dim gdiv As Integer
    Dim gikbn1 As Integer
    Dim gikbn2 As Integer
    Dim gikbn3 As Integer
    Dim gskbn1 As String
    Dim gskbn2 As String
    Dim gskbn3 As String
    Dim gchkkey As String
End Class
