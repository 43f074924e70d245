' Declares per-instance fields for this partial page class, with an empty constructor.
Imports System.Web.UI.WebControls

Partial Public Class 基021F1続画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Nine entries, reset to empty strings for each new page instance.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}    'データ更新チェック退避

    Dim cm As New ClsCommon
    Dim pm As ClsCommon.Param_Struct

    Public Sub New()
    End Sub

End Class
