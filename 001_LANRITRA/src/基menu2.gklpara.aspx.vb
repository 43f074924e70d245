' Holds the page's state as fields: text values, a lock counter, fixed-size flag arrays and helper
' objects created with each page instance.
Imports CHKIB.ClsCommon
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Partial Public Class 基menu2
    Inherits System.Web.UI.Page


    Private gklpara As String = ""
    Private gken As String = ""
    Private ggap As String = ""
    Private gopt3 As String = ""
    Private gLock As Integer = 0
    ''' <summary>
    ''' A bound of 8 gives nine elements, indexes 0 through 8.
    ''' </summary>
    Private gupdchk(8) As String
    Private cm As New ClsCommon
    Private pm As New ClsCommon.Param_Struct
    Private mae As New ClsMaek
    Private kan As New ClsKan
    Private kou As New ClsKousin

    ''' <summary>
    ''' A bound of 99 gives 100 elements, indexes 0 through 99.
    ''' </summary>
    Private g選択f(99) As Integer
    Private g有無f(99) As Integer
    Private g状況f(10) As Integer
    Private Mn As New ClsCommon.MenuF
    Private Psel As New ClsCommon.PriSel_Struct

End Class
