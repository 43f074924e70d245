' Declares the page class's fields: SQL and option strings, a lock counter starting at zero, an
' update-check array, and helper and ODBC database objects; the constructor does nothing.
Imports System.Data.Odbc
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class 実績削除
    Inherits System.Web.UI.Page

    '実績出力パラメータ取得sql用
    Dim gklpara As String = ""
    '権限取得用
    Dim gken As String = ""
    '空の実績数取得sql用
    Dim ggap As String = ""
    '共通オプション
    Dim gopt1 As String = ""
    Dim gopt3 As String = ""
    Dim gLock As Integer = 0

    ''' <summary>
    ''' Upper bound 8 gives nine elements, indices 0 through 8, each Nothing until assigned.
    ''' </summary>
    Dim gupdchk(8) As String

    Dim cm As New ClsCommon
    Dim db As New OdbcDbIf
    '=====20200221 VVVVV=====
    Dim ConFlg As Boolean = False
    '=====20200221 AAAAA=====

    Public Sub New()
    End Sub

End Class
