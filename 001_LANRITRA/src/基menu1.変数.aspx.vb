' Declares page-level state fields and range constants for the 基menu1 page class, which every
' partial part of the class can read, with no methods of its own.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO.File
Imports System.Data.SqlClient
Imports System.Web

Partial Public Class 基menu1
    Inherits System.Web.UI.Page

    Private gﾈﾝｹﾞﾂ As Date                      '年月
    Private gdiv As Integer                   '０：その他イベントより　１：初期処理イベントより
    Private gmenu As String
    Private gmenu1 As String
    Private gmenu2 As String
    Private gmenu3 As String
    Private gikbn1 As Integer
    Private gikbn2 As Integer
    Private gikbn3 As Integer
    Private gskbn1 As String
    Private gskbn2 As String
    Private gskbn3 As String
    Private gchkkey As String

    ' 更新対象選択条件の共通化対応
    Private Const StHcd全 As Integer = 1
    ''' <summary>
    ''' The 全 range spans 1 to 887, and the 組 range below ends at the same 887 but starts at 300.
    ''' </summary>
    Private Const EdHcd全 As Integer = 887
    Private Const StHcd市 As Integer = 1
    Private Const StHcd組 As Integer = 300
    Private Const EdHcd組 As Integer = 887

    Private Const 選択数 As Integer = 42

End Class
