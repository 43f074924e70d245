' Web page class with nine string slots and a ClsCommon instance.
Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports parent
Partial Public Class 基024F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Valid indexes run 0 to 8, all starting empty.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    Dim cm As New ClsCommon

    Public Sub New()
    End Sub
End Class
