Partial Public Class 基022F4画
    Inherits System.Web.UI.Page

    'チェック項目
    Private gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    '共通クラス
    Private cm As New ClsCommon

    '共通構造体
    Private pm As New ClsCommon.Param_Struct

End Class
