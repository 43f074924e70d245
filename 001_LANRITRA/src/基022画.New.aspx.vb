' Declares page fields for one partial web page class, plus an empty constructor.
Imports System.Data.Common
Imports System.Data.SqlClient

Partial Public Class 基022画
    Inherits System.Web.UI.Page

    '変更の有無をチェック用-------------------------[gupdchk(0)か1]
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Private cm As New ClsCommon
    Private pm As New ClsCommon.Param_Struct

    ''' <summary>
    ''' Field initializers above still run when the page is constructed.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
