' Holds the fields of one part of an ASP.NET page class; this part has no methods, and its string
' array has nine slots, indexes 0 to 8.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Math
Imports System.Data.SqlClient

Partial Public Class NET読選
    Inherits System.Web.UI.Page

    '更新チェック用変数
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    ''' <summary>
    ''' ASP.NET builds a new page object for each request, so this flag starts False again on every
    ''' request.
    ''' </summary>
    Dim SKIP_FLG As Boolean = False
    Dim ky As New cls共有

    '************************************************************************************************
    '                                 本体ロジック
    '************************************************************************************************


End Class
