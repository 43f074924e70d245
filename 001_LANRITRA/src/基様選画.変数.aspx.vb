' Declares the private fields and the session-key constant held by this partial ASP.NET page
' class; the class's other parts use these.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 基様選画
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' ASP.NET builds a new page instance for each request, so these fields start at their defaults
    ''' every time unless code restores them.
    ''' </summary>
    Private gﾈﾝｹﾞﾂ              As Date
    Private gdiv                As Integer
    Private gikbn1              As Integer
    Private gikbn2              As Integer
    Private gikbn3              As Integer
    Private gskbn1              As String
    Private gskbn2              As String
    Private gskbn3              As String    '　特定健診, 後期高齢

    Private gchkkey             As String

    Private Const C_SESSIONKYE_SELECTEDLIST As String = "SelectedList"


End Class
