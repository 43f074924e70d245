' Adds page fields to a partial web page class: a nine-element string array, each element starting
' empty, and a ClsCommon instance created with each page object.
Imports System.Data.SqlClient

Partial Public Class 基023F1続画
    Inherits System.Web.UI.Page

    '更新チェックチェック配列
    Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}

    Dim cm As New ClsCommon

End Class
