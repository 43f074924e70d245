' Wraps one ODBC connection and an optional transaction for a page. A Connect variant opens the
' connection, the ExecuteSql functions run raw SQL text on it, and the transaction methods bracket
' those calls. Every command is created with the current transaction, so statements issued between
' BeginTransaction and Commit or Rollback join it. Each method rethrows failures as a plain
' Exception that carries the driver's messages, with the original kept as the inner exception. The
' class inherits Page so that Connect can read the session's DSN.
Imports System.Data.Odbc

Public Class OdbcDbIf : Inherits System.Web.UI.Page

    ''' <summary>
    ''' Created by the first Connect call and reused by later ones. Disconnect closes it but keeps
    ''' the object.
    ''' </summary>
    Private _con As OdbcConnection = Nothing    '// Odbc接続ハンドル
    ''' <summary>
    ''' Set only by BeginTransaction and cleared by Commit or Rollback, even when those fail.
    ''' </summary>
    Private _trn As OdbcTransaction = Nothing   '// Odbc処理トランザクション

    Public Sub Connect(Optional ByVal dsn As String = "kokuho", Optional ByVal uid As String = "kokuho", Optional ByVal pas As String = "YOUR_DB_PASSWORD", Optional ByVal ctm As Integer = -1)

        Dim cc As New ClsCommon()

        ' The session DSN takes over only when the dsn argument equals the default, whether it was
        ' omitted or passed explicitly. With no session value the default stays.
        If dsn = "kokuho" Then
            If Not Session("DSN") Is Nothing Then
                dsn = CType(Session("DSN"), String)
            End If
        End If


        Try
            If _con Is Nothing Then
                _con = New OdbcConnection()
            End If

            Dim cns As String = ""
            ' Each part starts with a semicolon, so Connect("abc", "u", "p", 30) gives
            ' ";DSN=abc;UID=u;PWD=p;Connect Timeout=30".
            cns = cns & ";DSN=" & dsn
            cns = cns & ";UID=" & uid
            cns = cns & ";PWD=" & pas

            ' The default of -1 leaves the timeout out of the string so the driver's own value
            ' applies; 0 is passed through.
            If ctm > -1 Then
                cns = cns & ";Connect Timeout=" & ctm.ToString()
            End If

            _con.ConnectionString = cns
            ' Opening a connection that is already open, or changing its string while open,
            ' throws; that error comes back as "Connect Error ...".
            _con.Open()

        Catch er As OdbcException

            Dim msg As String = ""
            ' Joins every driver error message with a trailing space, so errors A and B give "A B
            ' ". When there are none, the exception's own message is used.
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("Connect Error " & er.Message, er)

        End Try

    End Sub

    ''' <summary>
    ''' Works like Connect but never consults the session, so the DSN is exactly the argument.
    ''' </summary>
    Public Sub Connect2(Optional ByVal dsn As String = "kokuho", Optional ByVal uid As String = "kokuho", Optional ByVal pas As String = "YOUR_DB_PASSWORD", Optional ByVal ctm As Integer = -1)

        Dim cc As New ClsCommon()

        Try
            If _con Is Nothing Then
                _con = New OdbcConnection()
            End If

            Dim cns As String = ""
            cns = cns & ";DSN=" & dsn
            cns = cns & ";UID=" & uid
            cns = cns & ";PWD=" & pas

            If ctm > -1 Then
                cns = cns & ";Connect Timeout=" & ctm.ToString()
            End If

            _con.ConnectionString = cns
            _con.Open()

        Catch er As OdbcException

            Dim msg As String = ""
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("Connect Error " & er.Message, er)

        End Try

    End Sub

    Public Sub ConnectKyo(Optional ByVal dsn As String = "klkyo", Optional ByVal uid As String = "kokuho", Optional ByVal pas As String = "YOUR_DB_PASSWORD", Optional ByVal ctm As Integer = -1)

        Dim cc As New ClsCommon()

        ' The dsn argument is always replaced here, so only the user, password and timeout that
        ' callers pass take effect.
        dsn = "klkyo"

        Try
            If _con Is Nothing Then
                _con = New OdbcConnection()
            End If

            Dim cns As String = ""
            cns = cns & ";DSN=" & dsn
            cns = cns & ";UID=" & uid
            cns = cns & ";PWD=" & pas

            If ctm > -1 Then
                cns = cns & ";Connect Timeout=" & ctm.ToString()
            End If

            _con.ConnectionString = cns
            _con.Open()

        Catch er As OdbcException

            Dim msg As String = ""
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("Connect Error " & er.Message, er)

        End Try

    End Sub

    Public Sub Disconnect()

        Try
            ' Requires an earlier Connect; with no connection object the failed call is rethrown
            ' as "Disconnect Error ...".
            _con.Close()
        Catch er As OdbcException

            Dim msg As String = ""
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("Disconnect Error " & er.Message, er)

        End Try

    End Sub

    Public Function ExecuteSql(ByVal sql As String, Optional ByVal ctm As Integer = -1) As DataTable

        Dim dt As DataTable = New DataTable()

        Try
            ' Passing _trn, which is Nothing outside a transaction, lets the command join any open
            ' transaction.
            Dim cmd As OdbcCommand = New OdbcCommand(sql, _con, _trn)

            If ctm > -1 Then
                ' The value is in seconds; if it is left unset, the command keeps its default of
                ' 30 seconds.
                cmd.CommandTimeout = ctm
            End If


            Dim da As OdbcDataAdapter = New OdbcDataAdapter(cmd)

            ' A statement that returns no rows yields a table with no rows rather than Nothing.
            da.Fill(dt)
            da.Dispose()
            cmd.Dispose()

        Catch er As OdbcException

            Dim msg As String = ""
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("ExecuteSql Error " & er.Message, er)

        End Try

        ' Any failure throws before this point, so a returned table always comes from a completed
        ' Fill.
        Return dt

    End Function

    Public Function ExecuteSql2(ByVal sql As String, Optional ByVal ctm As Integer = -1) As OdbcDataReader

        Dim dr As OdbcDataReader = Nothing

        Try
            Dim cmd As OdbcCommand = New OdbcCommand(sql, _con, _trn)

            If ctm > -1 Then
                cmd.CommandTimeout = ctm
            End If


            ' The reader is returned open, and the caller must read and close it.
            dr = cmd.ExecuteReader()

            cmd.Dispose()

        Catch er As OdbcException

            Dim msg As String = ""
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("ExecuteSql2 Error " & er.Message, er)

        End Try

        Return dr

    End Function

    Public Function ExecuteSql3(ByVal sql As String, Optional ByVal ctm As Integer = -1) As DataSet

        Dim dst As DataSet = New DataSet("DataSet1")

        Try
            Dim cmd As OdbcCommand = New OdbcCommand(sql, _con, _trn)

            If ctm > -1 Then
                cmd.CommandTimeout = ctm
            End If

            Dim da As OdbcDataAdapter = New OdbcDataAdapter(cmd)

            ' Each result set becomes its own table in the DataSet, named Table, Table1 and so on.
            da.Fill(dst)
            da.Dispose()
            cmd.Dispose()

            Return dst

        Catch er As OdbcException

            Dim msg As String = ""
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("ExecuteSql3 Error " & er.Message, er)

        End Try

    End Function

    Public Function ExecuteSql5(ByVal sql As String, Optional ByVal ctm As Integer = -1) As Integer

        Dim iRet As Integer = 0

        Try
            Dim cmd As OdbcCommand = New OdbcCommand(sql, _con, _trn)

            If ctm > -1 Then
                cmd.CommandTimeout = ctm
            End If

            Dim da As OdbcDataAdapter = New OdbcDataAdapter(cmd)
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(da)

            cmd.CommandText = sql
            ' Returns the number of rows affected as the driver reports it; for example, an UPDATE
            ' touching three rows gives 3.
            iRet = cmd.ExecuteNonQuery()

            da.Dispose()
            cb.Dispose()
            cmd.Dispose()

        Catch er As OdbcException

            Dim msg As String = ""
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("ExecuteSql5 Error " & er.Message, er)

        End Try

        Return iRet

    End Function

    Public Sub BeginTransaction()

        Try
            ' Needs an open connection. The new transaction is picked up by every following
            ' ExecuteSql call.
            _trn = _con.BeginTransaction()

        Catch er As OdbcException

            Dim msg As String = ""
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("BeginTransaction Error " & er.Message, er)

        End Try

    End Sub

    Public Sub CommitTransaction()

        Try
            ' With no open transaction this does nothing.
            If _trn IsNot Nothing Then
                _trn.Commit()
            End If
        Catch er As OdbcException

            Dim msg As String = ""
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("CommitTransaction Error " & er.Message, er)

        Finally
            ' Cleared even when Commit fails, so later commands run outside any transaction.
            _trn = Nothing
        End Try

    End Sub

    Public Sub RollbackTransaction()

        Try
            If _trn IsNot Nothing Then
                _trn.Rollback()
            End If
        Catch er As OdbcException

            Dim msg As String = ""
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("RollbackTransaction Error " & er.Message, er)

        Finally
            ' Cleared in every case, as in CommitTransaction.
            _trn = Nothing
        End Try

    End Sub

    Public Function GetSchema(table As String) As DataTable

        Dim dt As DataTable = New DataTable()

        Try
            ' Runs the catalog query on this object's connection, inside the current transaction
            ' if there is one.
            dt = ColumnSchema(_con, _trn, table)

        Catch er As OdbcException

            Dim msg As String = ""
            For i As Integer = 0 To er.Errors.Count - 1
                msg = msg & er.Errors(i).Message & " "
            Next
            Throw New Exception(If(msg = "", er.Message, msg), er)

        Catch er As Exception

            Throw New Exception("GetSchema Error " & er.Message, er)

        End Try

        Return dt

    End Function

    ''' <summary>
    ''' The table's columns (COLUMN_NAME, TYPE_NAME), as the driver's column list gives them. Mono's
    ''' OdbcConnection has no GetSchema, so they are read from the catalog; tables with the same
    ''' name in several schemas all appear.
    ''' </summary>
    Public Shared Function ColumnSchema(con As OdbcConnection, trn As OdbcTransaction, table As String) As DataTable
        Dim dt As New DataTable()
        ' Rows are grouped by schema and then kept in the table's column order.
        Using cmd As New OdbcCommand("SELECT column_name AS ""COLUMN_NAME"", udt_name AS ""TYPE_NAME"" FROM information_schema.columns WHERE table_name = ? ORDER BY table_schema, ordinal_position;", con, trn)
            ' ODBC binds parameters by position to the ?, so the name given here plays no part in
            ' the SQL.
            cmd.Parameters.AddWithValue("table", table)
            dt.Load(cmd.ExecuteReader())
        End Using
        Return dt
    End Function

End Class
