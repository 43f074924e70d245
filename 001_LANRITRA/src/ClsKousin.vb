' Holds the database connection for a partial class that also exposes public lookup fields. The
' connection either comes from a caller-supplied OdbcDbIf or is created by Open. Open picks
' OdbcDbIf2 when gBack is True and OdbcDbIf otherwise, and Close disposes only in the non-backup
' case. gBack should therefore be set before Open and left unchanged until Close. Failures are
' rethrown with the method name prefixed.
Imports Microsoft.VisualBasic
Imports System.Web.HttpContext
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Web
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic.FileIO
Imports System.Web.UI

Partial Public Class ClsKousin
#Region "宣言"

    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer        '都道府県ｺｰﾄﾞ
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer          '保健者コード
    Public gﾈﾝｹﾞﾂ As Date                  '年月
    Public gﾈﾝﾄﾞ As Date                   '年度
    Public gdiv As Integer

    Private gchkkey As String
    Private cm As New ClsCommon
    ''' <summary>
    ''' Typed as Object so it can hold either connection class, which makes every call on it
    ''' late-bound.
    ''' </summary>
    Private db As Object
    Public gBack As Boolean = False         'バックアップDB使用する場合has True
    ''' <summary>
    ''' Becomes True after a successful connect or when a connection is handed in, and False after
    ''' Close.
    ''' </summary>
    Private ConFlg As Boolean = False

#End Region

#Region "DB処理"

    ''' <summary>
    ''' This constructor leaves db unset, so Open must run before Close.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' A supplied connection is reused as-is. Passing Nothing opens a new one, with gBack still at
    ''' its default False.
    ''' </summary>
    Public Sub New(ByVal _db As OdbcDbIf)
        If _db Is Nothing = False Then
            db = _db
            ConFlg = True
        Else
            Open()
        End If
    End Sub

    'OPENする
    Public Function Open() As Boolean
        If gBack = True Then
            db = New OdbcDbIf2
        Else
            db = New OdbcDbIf
        End If
        Open = False
        Try
            db.Connect()
            ConFlg = True
            Open = True

            'catchする可能性あり
        Catch ex As Exception
            ' Keeps the original exception as InnerException and names the failing step in the
            ' message.
            Throw New Exception("Open " & ex.Message, ex)
        End Try
    End Function

    Public Function Open(ByVal pDsn As String) As Boolean
        If gBack = True Then
            db = New OdbcDbIf2
        Else
            db = New OdbcDbIf
        End If
        Open = False
        Try
            db.Connect(pDsn)
            ConFlg = True
            Open = True

            'catchする可能性あり
        Catch ex As Exception
            Throw New Exception("Open " & ex.Message, ex)
        End Try
    End Function

    'CLOSEする
    Public Function Close() As Boolean
        Close = False
        Try
            db.Disconnect()
            ' The backup connection is disconnected but never disposed here.
            If gBack = False Then
                db.Dispose()
            End If
            ConFlg = False
            Close = True

            'catchする可能性あり
        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)
        End Try
    End Function
#End Region

End Class
