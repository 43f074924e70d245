' Holds public selection values (dates, integer and string category codes, a menu string) for
' callers to fill in, together with a database connection that Open establishes and Close
' releases. ConFlg tracks whether that connection is currently held.
Partial Public Class ClsSummGpig
    '--------------------------------------------------------------------------------
    '   変数定義
    '--------------------------------------------------------------------------------
    Public gﾄﾄﾞｳﾌｹﾝﾊﾞﾝｺﾞｳ As Integer
    Public gﾎｹﾝｼｬﾊﾞﾝｺﾞｳ As Integer
    Public gﾈﾝｹﾞﾂ As Date
    Public gﾈﾝﾄﾞ As Date
    Public gdiv As Integer
    Public gmenu As String
    Public gikbn1 As Integer
    Public gikbn2 As Integer
    Public gikbn3 As Integer
    Public gskbn1 As String
    Public gskbn2 As String
    Public gskbn3 As String
    Private gchkkey As String

    Private cm As New ClsCommon
    Dim db As New OdbcDbIf

    ''' <summary>
    ''' Set True only once Connect returns without an exception, and set False by Close after
    ''' Disconnect.
    ''' </summary>
    Private ConFlg As Boolean = False

    '******************************************************************************
    '   機能:   データベースとの接続を確保する
    '   戻値:   bool
    '               成功（True)、   失敗（false)
    '******************************************************************************
    Public Function Open() As Boolean

        ' Starts False, but any failure throws instead of returning, so a normal return always
        ' yields True.
        Open = False

        Try

            '   接続オープン
            db.Connect("kokuho", "kokuho", "YOUR_DB_PASSWORD", -1)
            ConFlg = True

            Open = True
        Catch ex As Exception
            ' Prefixes the method name to the message and keeps the original exception as
            ' InnerException.
            Throw New Exception("Open " & ex.Message, ex)
        End Try

    End Function

    '******************************************************************************
    '   機能:   データベースとの切断
    '   戻値:   bool
    '               成功（True)、   失敗（false)
    '******************************************************************************
    Public Function Close() As Boolean

        Close = False

        Try

            '   データベース切断
            db.Disconnect()
            ' Cleared only after Disconnect succeeds; if Disconnect throws, ConFlg stays True.
            ConFlg = False

            Close = True
        Catch ex As Exception
            Throw New Exception("Close " & ex.Message, ex)
        End Try

    End Function

End Class
