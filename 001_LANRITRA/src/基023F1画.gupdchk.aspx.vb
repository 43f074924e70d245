' Partial page class adding two per-instance fields to this web page.
Imports System.Web.UI
Imports LANRITRA.ClsCommon

Partial Public Class 基023F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Nine slots, each starting as an empty string.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    Dim cm As New ClsCommon


End Class
