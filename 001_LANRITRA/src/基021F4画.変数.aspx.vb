' Declares fields shared by the members of this page class; it holds no logic of its own.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Partial Public Class 基021F4画
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Dim at class level makes this field private, like the others.
    ''' </summary>
    Dim guserid As String       'ﾛｸﾞｲﾝ METHOD

    ''' <summary>
    ''' ASP.NET builds a new page object per request, so these fields start at 0 or Nothing each
    ''' time and keep nothing between postbacks.
    ''' </summary>
    Private gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer        '// 道府県番号
    Private gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer          '// 保健者番号
    Private gﾈﾝｹﾞﾂ As DateTime              ' // 再認定のみ用年月
    Private gﾈﾝﾄﾞ As DateTime              '// 再認定のみ用年度
    Private gdiv As Integer
    Private gmenu As String

    Private gikbn1 As Integer ' 'コースへのGET用
    Private gikbn2 As Integer ' 'コースへのGET用
    Private gikbn3 As Integer ' 'コースへのGET用

    Private gskbn1 As String ' 'コースへのGET用
    Private gskbn2 As String ' 'コースへのGET用
    Private gskbn3 As String ' 'コースへのGET用

    Private gchkkey As String


    Dim pm As ClsCommon.Param_Struct   'パラメータバッファクラス
End Class
