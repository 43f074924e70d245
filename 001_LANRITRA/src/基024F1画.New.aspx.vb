' Declares a web page class in which each instance creates its own ClsCommon and Param_Struct
' objects; the constructor adds nothing.
Option Strict On
Option Explicit On

Imports GALDATEC.ClsCommon
Imports System.Web.UI.WebControls
Partial Public Class 基024F1画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Nine slots, each starting as an empty string rather than Nothing.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Dim cm As New ClsCommon
    Dim pm As New Param_Struct

    Public Sub New()
    End Sub

End Class
