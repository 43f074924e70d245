' Declares page-level fields shared by this partial page class; as instance fields they reset on
' each request and are not kept across postbacks.
Imports System.Data.SqlClient

Partial Public Class 基021F1続画
    Inherits System.Web.UI.Page

    '共通--------------------------------------------------------------
    Dim guserid As String
    Dim gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Dim gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Dim gﾈﾝｹﾞﾂ As Date
    Dim gﾈﾝﾄﾞ As Date
    Dim gdiv As Integer
    Dim gmenu As String

    'データ取得
    Dim gikbn1, gikbn2, gikbn3 As Integer
    ''' <summary>
    ''' In VB.NET the type applies to every name in the list, so all three are String.
    ''' </summary>
    Dim gskbn1, gskbn2, gskbn3 As String

    'チェックキー
    Dim gchkkey As String

End Class
