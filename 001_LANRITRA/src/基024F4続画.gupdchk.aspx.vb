' Gives the page a nine-slot empty-string array and its own ClsCommon instance.
Partial Public Class 基024F4続画
    Inherits System.Web.UI.Page

    ' ''更新チェック用変数
    Private gupdchk() As String = _
    {"", "", "", "", "", "", "", "", ""}

    Private cm As New ClsCommon                 'データセット作成、帳票åLå’Ì

End Class
