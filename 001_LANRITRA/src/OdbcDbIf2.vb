' Wraps one ODBC connection and an optional transaction behind methods that run SQL text. Connect
' creates the OdbcConnection on first use and opens it. Every Execute method, and GetSchema, then
' works on that connection and passes the current _trn, so after BeginTransaction they all run
' inside it until CommitTransaction or RollbackTransaction clears _trn. Results come back as a
' DataTable, an open OdbcDataReader, a DataSet or an affected-row count. An OdbcException is
' rethrown as a plain Exception built from its Errors collection; any other error is wrapped with
' the method name prepended and kept as InnerException.
Imports System.Data.Odbc
Imports System.Data.Common
Imports System.Data
Public Class OdbcDbIf2

    ''' <summary>
    ''' Created once by Connect and reused afterwards, so Disconnect followed by Connect reopens the
    ''' same instance with a rebuilt connection string.
    ''' </summary>
    Private _con As OdbcConnection = Nothing '接続インスタンス
    ''' <summary>
    ''' Nothing means no transaction; BeginTransaction sets it, and commit or rollback resets it to
    ''' Nothing.
    ''' </summary>
    Private _trn As OdbcTransaction = Nothing 'トランザクションインスタンス


    ''' <summary>
    ''' DB接続を行います。
    ''' </summary>
    ''' <param name="dsn">データソース名</param>
    ''' <param name="uid">ユーザID</param>
    ''' <param name="pas">パスワード</param>
    ''' <param name="ctm">接続時タイムアウト(省略可、-1時初期値)</param>
    ''' <remarks></remarks>
    Public Sub Connect(Optional ByVal dsn As String = "kokuho",
                       Optional ByVal uid As String = "kokuho",
                       Optional ByVal pas As String = "YOUR_PASSWORD",
                       Optional ByVal ctm As Integer = -1)

        'データベース接続
        Dim cmnc As New ClsCommon '共通クラス
        Dim strcnct As String = ""
        Try
            If _con Is Nothing Then
                _con = New OdbcConnection
            End If

            'odbc接続文字列
            strcnct = ""
            ' The string starts with a separator: dsn "kokuho", uid "u" and ctm 30 give
            ' ";DSN=kokuho;UID=u;PWD=<pas>;Connect Timeout=30".
            strcnct += ";DSN=" & dsn
            strcnct += ";UID=" & uid
            strcnct += ";PWD=" & pas
            ' Any negative ctm, not only -1, leaves the timeout to the driver default; 0 is
            ' appended as it is.
            If ctm > -1 Then strcnct += ";Connect Timeout=" & ctm.ToString

            _con.ConnectionString = strcnct
            ' Opening a connection that is already open raises an InvalidOperationException, which
            ' the general handler reports as "Connect Error ...".
            _con.Open()

        Catch ex As OdbcException
            Dim strerr As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                strerr += ex.Errors(i).Message & " "
                Throw New Exception(strerr)
            Next
        Catch ex As Exception

            Throw New Exception("Connect Error " + ex.Message, ex)
        Finally

        End Try

    End Sub


    ''' <summary>
    ''' DB接続を解除します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Disconnect()

        Try
            ' If Connect was never called, _con is Nothing and the resulting error is reported as
            ' "Disconnect Error ...". Close does not touch _trn.
            _con.Close()

        Catch ex As OdbcException
            Dim strerr As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                strerr += ex.Errors(i).Message & " "
                Throw New Exception(strerr)
            Next
        Catch ex As Exception

            Throw New Exception("Disconnect Error " + ex.Message, ex)
        Finally
        End Try

    End Sub


    ''' <summary>
    ''' SELECTコマンドを実行します。
    ''' </summary>
    ''' <param name="sql">実行するＳＱＬ</param>
    ''' <returns>データテーブル</returns>
    ''' <remarks></remarks>
    Public Function ExecuteSql(ByVal sql As String,
                               Optional ByVal ctm As Integer = -1) As DataTable

        ' Starts as a new table, so a successful call always hands back a DataTable object even
        ' when the query yields no rows.
        ExecuteSql = New DataTable

        Try
            Dim cmd As OdbcCommand = New OdbcCommand(sql, _con, _trn)    'コマンドインスタンス作成
            ' The same rule applies in every Execute method: a negative ctm keeps the command's
            ' default timeout.
            If ctm > -1 Then cmd.CommandTimeout = ctm
            Dim da As OdbcDataAdapter = New OdbcDataAdapter(cmd)
            da.Fill(ExecuteSql)
            da.Dispose()
            cmd.Dispose()
        Catch ex As OdbcException
            Dim strerr As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                strerr += ex.Errors(i).Message & " "
                Throw New Exception(strerr)
            Next
        Catch ex As Exception

            Throw New Exception("ExecuteSql Error " + ex.Message, ex)
        Finally
        End Try

        Return ExecuteSql

    End Function

    ''' <summary>
    ''' SELECTコマンドを実行します。
    ''' </summary>
    ''' <param name="sql">実行するＳＱＬ</param>
    ''' <returns>オブジェクトリーダー</returns>
    ''' <remarks></remarks>
    Public Function ExecuteSql2(ByVal sql As String,
                                Optional ByVal ctm As Integer = -1) As OdbcDataReader

        ExecuteSql2 = Nothing

        Try
            Dim cmd As OdbcCommand = New OdbcCommand(sql, _con, _trn)    'コマンドインスタンス作成
            If ctm > -1 Then cmd.CommandTimeout = ctm
            ' The reader is handed to the caller, which owns it and must dispose it; until then it
            ' holds the connection.
            ExecuteSql2 = cmd.ExecuteReader()
            cmd.Dispose()
        Catch ex As OdbcException
            Dim strerr As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                strerr += ex.Errors(i).Message & " "
                Throw New Exception(strerr)
            Next
        Catch ex As Exception

            Throw New Exception("ExecuteSql2 Error " + ex.Message, ex)
        Finally
        End Try


    End Function

    ''' <summary>
    ''' SELECTコマンドを実行します。
    ''' </summary>
    ''' <param name="sql">実行するＳＱＬ</param>
    ''' <returns>データセット</returns>
    ''' <remarks></remarks>
    Public Function ExecuteSql3(ByVal sql As String,
                                Optional ByVal ctm As Integer = -1) As DataSet

        ' Fill places the first result set in a table named "Table" inside the set named DataSet1,
        ' so callers read it as Tables(0).
        ExecuteSql3 = New DataSet("DataSet1")

        Try
            Dim cmd As OdbcCommand = New OdbcCommand(sql, _con, _trn)    'コマンドインスタンス作成
            If ctm > -1 Then cmd.CommandTimeout = ctm
            Dim da As OdbcDataAdapter = New OdbcDataAdapter(cmd)
            da.Fill(ExecuteSql3)
            da.Dispose()
            cmd.Dispose()
        Catch ex As OdbcException
            Dim strerr As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                strerr = strerr & ex.Errors(i).Message & " "
                Throw New Exception(strerr)
            Next
        Catch ex As Exception

            Throw New Exception("ExecuteSql3 Error " & ex.Message, ex)
        Finally
        End Try

    End Function
    ''' <summary>
    ''' SQLコマンドを実行します。
    ''' </summary>
    ''' <param name="sql">実行するＳＱＬ</param>
    ''' <returns>影響を受けた行数</returns>
    ''' <remarks></remarks>
    Public Function ExecuteSql5(ByVal sql As String,
                                Optional ByVal ctm As Integer = -1) As Integer

        ' The count comes from ExecuteNonQuery; for example, an UPDATE that touches three rows
        ' returns 3.
        ExecuteSql5 = 0

        Try
            Dim cmd As OdbcCommand = New OdbcCommand(sql, _con, _trn)    'コマンドインスタンス作成
            If ctm > -1 Then cmd.CommandTimeout = ctm
            Dim da As OdbcDataAdapter = New OdbcDataAdapter(cmd)
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(da)
            cmd.CommandText = sql
            ExecuteSql5 = cmd.ExecuteNonQuery()
            da.Dispose()
            cb.Dispose()
            cmd.Dispose()
        Catch ex As OdbcException
            Dim strerr As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                strerr += ex.Errors(i).Message & " "
                Throw New Exception(strerr)
            Next
        Catch ex As Exception

            Throw New Exception("ExecuteSql5 Error " + ex.Message, ex)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' トランザクションを開始します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BeginTransaction()

        Try
            ' Needs the connection opened by Connect; the Execute methods pick up the new _trn on
            ' their next call.
            _trn = _con.BeginTransaction()
        Catch ex As OdbcException
            Dim strerr As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                strerr += ex.Errors(i).Message & " "
                Throw New Exception(strerr)
            Next
        Catch ex As Exception

            Throw New Exception("BeginTransaction Error " + ex.Message, ex)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' トランザクションを確定します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CommitTransaction()

        Try
            ' With no active transaction, this call does nothing.
            If _trn IsNot Nothing Then
                _trn.Commit()
            End If
        Catch ex As OdbcException
            Dim strerr As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                strerr += ex.Errors(i).Message & " "
                Throw New Exception(strerr)
            Next
        Catch ex As Exception

            Throw New Exception("CommitTransaction Error " + ex.Message, ex)
        Finally
            ' _trn is cleared in Finally, so even after a failed commit, later commands run
            ' outside any transaction.
            _trn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' トランザクションをロールバックします。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RollbackTransaction()

        Try
            If _trn IsNot Nothing Then
                _trn.Rollback()
            End If
        Catch ex As OdbcException
            Dim strerr As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                strerr += ex.Errors(i).Message & " "
                Throw New Exception(strerr)
            Next
        Catch ex As Exception

            Throw New Exception("RollbackTransaction Error " + ex.Message, ex)
        Finally
            ' _trn is cleared here as well, whether or not the rollback succeeded.
            _trn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' スキーマ情報を取得します。
    ''' </summary>
    ''' <param name="table">テーブル名</param>
    ''' <returns>スキーマ情報(name,type,lengthの項目)</returns>
    Public Function GetSchema(ByVal table As String) As DataTable

        GetSchema = New DataTable

        Try
            ' The column information comes from OdbcDbIf.ColumnSchema, using this object's
            ' connection and current transaction; on success it replaces the empty DataTable
            ' assigned above.
            GetSchema = OdbcDbIf.ColumnSchema(_con, _trn, table)
        Catch ex As OdbcException
            Dim strerr As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                strerr += ex.Errors(i).Message & " "
                Throw New Exception(strerr)
            Next
        Catch ex As Exception

            Throw New Exception("GetSchema Error " + ex.Message, ex)
        Finally
        End Try

    End Function


End Class
