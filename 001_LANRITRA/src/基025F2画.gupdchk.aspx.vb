' Declares two page-level fields on the partial page class: a nine-element string array and a
' shared ClsCommon instance.
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class 基025F2画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Holds nine elements, each starting as an empty string rather than Nothing.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}
    Dim cm As New ClsCommon

End Class
