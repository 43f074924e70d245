' Private fields for a Web Forms page; ASP.NET creates a new page instance for each request, so
' these values start at defaults every request.
Partial Public Class 基021F1画
    Inherits System.Web.UI.Page

    Private guserid As String
    Private gﾈﾝｹﾞﾂ As Date
    Private gdiv As Integer
    Private gmenu As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String


End Class
