' Web page class holding a nine-slot string array and one ClsCommon instance per page object.
Option Strict Off
Imports System.Data.SqlClient
Imports System.Web.UI

Partial Public Class 基022F1画
	Inherits System.Web.UI.Page

	Dim gupdchk() As String = {"", "", "", "", "", "", "", "", ""}	'KEY情報
	Dim cm As New ClsCommon					'共通クラス

	''' <summary>
	''' Empty body; the two field initializers still run on construction.
	''' </summary>
	Public Sub New()
	End Sub

End Class
