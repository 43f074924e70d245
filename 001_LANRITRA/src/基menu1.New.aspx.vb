' Holds a web page's instance state (string settings, a counter, integer flag arrays and helper
' objects), created fresh for each page instance; the constructor adds nothing.
Option Strict On
Option Explicit On


Partial Public Class 基menu1
    Inherits System.Web.UI.Page

    Dim gklpara As String = ""
    Dim gken As String = ""
    Dim ggap As String = ""
    Dim gopt2 As String = ""
    Dim gopt3 As String = ""

    Dim gLock As Integer = 0
    ''' <summary>
    ''' VB bounds are inclusive, so this holds nine strings, indexes 0 to 8.
    ''' </summary>
    Dim gupdchk(8) As String
    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct = New ClsCommon.Param_Struct
    Dim mae As New ClsMaek
    Dim kan As New ClsKan
    Dim kou As New ClsKousin
    ''' <summary>
    ''' Holds 100 integers, indexes 0 to 99, all starting at zero.
    ''' </summary>
    Dim g選択f(99) As Integer
    Dim g有無f(99) As Integer
    Dim g状況f(10) As Integer
    Dim Mn As New ClsCommon.MenuF
    Dim Psel As New ClsCommon.PriSel_Struct

    Public Sub New()
    End Sub
End Class
