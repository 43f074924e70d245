' Declares instance fields for a partial web page class whose empty constructor leaves them at
' their initial values.
Option Explicit On

Imports System.Math
Imports System.Data.SqlClient

Partial Public Class 報告選択
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Holds nine strings, indexes 0 through 8.
    ''' </summary>
    Private gupdchk(8) As String
    Private cm As New ClsCommon

    Private SKIP_FLG As Boolean = False

    Public Sub New()
    End Sub
End Class
