' Page class holding per-request fields that its empty constructor sets up through their
' initialisers.
Option Strict On
Option Explicit On

Imports GALDATEC.ClsCommon
Imports Microsoft.Reporting.WebForms
Imports LANRITRA.ClsSecurity
Imports System.Web.Optimization

Partial Public Class 基024画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Nine entries, each starting as an empty string.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Dim cm As New ClsCommon
    Dim pm As New Param_Struct

    Public Sub New()
    End Sub

End Class
