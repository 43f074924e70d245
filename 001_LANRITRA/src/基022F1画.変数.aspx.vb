' Declares private fields that hold page state for the rest of this partial class; ASP.NET builds
' a new page instance per request, so these last one request.
Imports System.Web.UI

Partial Public Class 基022F1画
    Inherits System.Web.UI.Page

    Private guserid As String

    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer

    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer

    Private gﾈﾝｹﾞﾂ As Date

    Private gﾈﾝﾄﾞ As Date

    Private gdiv As Integer

    Private gmenu As String

    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer

    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String

    Private gchkkey As String

    Private pm As ClsCommon.Param_Struct

End Class
