' Holds fields for this web page class, recreated with each page instance.
Partial Public Class 基023F4続画
    Inherits System.Web.UI.Page

#Region " 変数宣言 "
    ''' <summary>
    ''' Nine entries, each starting as an empty string.
    ''' </summary>
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}   'チェック値更新モード
    Dim cm As New ClsCommon  '共通クラス


#End Region


End Class
