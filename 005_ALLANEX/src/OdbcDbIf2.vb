' Wraps one ODBC connection and an optional transaction. Connect must run first. Each Execute
' method then builds a command on the current connection and transaction, runs the SQL text
' exactly as given, and returns a DataTable, a reader, a DataSet or an affected-row count.
' BeginTransaction sets the transaction that these commands join until CommitTransaction,
' RollbackTransaction or Disconnect clears it. Every method rethrows failures as a plain Exception
' with the original kept inside: ODBC failures carry their joined error messages, and other
' failures carry a method-name prefix.
Imports System.Data.Odbc

Public Class OdbcDbIf2

    ''' <summary>
    ''' Created on the first Connect and reused by later calls.
    ''' </summary>
    Private _con As OdbcConnection = Nothing
    ''' <summary>
    ''' Nothing outside a transaction; it is passed to every command created here.
    ''' </summary>
    Private _trn As OdbcTransaction = Nothing

    Public Sub Connect(Optional dsn As String = "kokuho",
                      Optional uid As String = "kokuho",
                      Optional pas As String = "kokuho",
                      Optional ctm As Integer = -1)

        Dim cm As New ClsCommon
        Try
            If _con Is Nothing Then
                _con = New OdbcConnection
            End If

            Dim connectionString As String = ""
            connectionString += ";DSN=" + dsn
            connectionString += ";UID=" + uid
            connectionString += ";PWD=" + pas

            ' A ctm of -1 leaves the timeout out of the string, while 30 appends ;Connect
            ' Timeout=30 after DSN, UID and PWD.
            If ctm > -1 Then
                connectionString += ";Connect Timeout=" + ctm.ToString
            End If

            _con.ConnectionString = connectionString
            _con.Open()

        Catch ex As OdbcException
            Dim s As String = ""
            ' Every ODBC error message is joined with a trailing space, so errors A and B give "A
            ' B "; when there are none, ex.Message is used.
            For i As Integer = 0 To ex.Errors.Count - 1
                s = s + ex.Errors(i).Message + " "
            Next
            Throw New Exception(If(s = "", ex.Message, s), ex)

        Catch ex As Exception
            Throw New Exception("Connect Error " + ex.Message, ex)
        End Try

    End Sub

    Public Sub Disconnect()
        Try
            ' _trn is cleared in Finally even if Close fails, so no later command reuses the old
            ' transaction.
            _con.Close()
        Catch ex As OdbcException
            Dim s As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                s = s + ex.Errors(i).Message + " "
            Next
            Throw New Exception(If(s = "", ex.Message, s), ex)
        Catch ex As Exception
            Throw New Exception("Disconnect Error " + ex.Message, ex)
        Finally
            _trn = Nothing
        End Try
    End Sub

    Public Function ExecuteSql(sql As String, Optional ctm As Integer = -1) As DataTable
        Dim dt As New DataTable
        Try
            Dim comm As New OdbcCommand(sql, _con, _trn)

            If ctm > -1 Then
                comm.CommandTimeout = ctm
            End If

            Dim da As New OdbcDataAdapter(comm)
            ' Fill loads every row of the result into the new table.
            da.Fill(dt)
            da.Dispose()
            comm.Dispose()

        Catch ex As OdbcException
            Dim s As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                s = s + ex.Errors(i).Message + " "
            Next
            Throw New Exception(If(s = "", ex.Message, s), ex)

        Catch ex As Exception
            Throw New Exception("ExecuteSql Error " + ex.Message, ex)
        End Try

        Return dt
    End Function

    Public Function ExecuteSql2(sql As String, Optional ctm As Integer = -1) As OdbcDataReader
        Dim dr As OdbcDataReader = Nothing
        Try
            Dim comm As New OdbcCommand(sql, _con, _trn)

            If ctm > -1 Then
                comm.CommandTimeout = ctm
            End If

            ' The reader is returned open; the caller must read and close it.
            dr = comm.ExecuteReader()
            comm.Dispose()

        Catch ex As OdbcException
            Dim s As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                s = s + ex.Errors(i).Message + " "
            Next
            Throw New Exception(If(s = "", ex.Message, s), ex)

        Catch ex As Exception
            Throw New Exception("ExecuteSql2 Error " + ex.Message, ex)
        End Try

        Return dr
    End Function

    Public Function ExecuteSql3(sql As String, Optional ctm As Integer = -1) As DataSet
        Dim ds As New DataSet("DataSet1")
        Try
            Dim comm As New OdbcCommand(sql, _con, _trn)

            If ctm > -1 Then
                comm.CommandTimeout = ctm
            End If

            Dim da As New OdbcDataAdapter(comm)
            ' Fill puts the first result set in Tables(0), which is the table PrintExec reads.
            da.Fill(ds)
            da.Dispose()
            comm.Dispose()

        Catch ex As OdbcException
            Dim s As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                s = s & ex.Errors(i).Message & " "
            Next
            Throw New Exception(If(s = "", ex.Message, s), ex)

        Catch ex As Exception
            Throw New Exception("ExecuteSql3 Error " & ex.Message, ex)
        End Try

        Return ds
    End Function

    Public Function ExecuteSql5(sql As String, Optional ctm As Integer = -1) As Integer
        Dim ret As Integer = 0
        Try
            Dim comm As New OdbcCommand(sql, _con, _trn)

            If ctm > -1 Then
                comm.CommandTimeout = ctm
            End If

            Dim da As OdbcDataAdapter = New OdbcDataAdapter(comm)
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(da)

            comm.CommandText = sql
            ' Returns the affected-row count from ExecuteNonQuery.
            ret = comm.ExecuteNonQuery()

            da.Dispose()
            cb.Dispose()
            comm.Dispose()

        Catch ex As OdbcException
            Dim s As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                s = s + ex.Errors(i).Message + " "
            Next
            Throw New Exception(If(s = "", ex.Message, s), ex)

        Catch ex As Exception
            Throw New Exception("ExecuteSql5 Error " + ex.Message, ex)
        End Try

        Return ret
    End Function

    Public Sub BeginTransaction()
        Try
            ' Fails when Connect has not run, because _con is still Nothing.
            _trn = _con.BeginTransaction()
        Catch ex As OdbcException
            Dim s As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                s = s + ex.Errors(i).Message + " "
            Next
            Throw New Exception(If(s = "", ex.Message, s), ex)
        Catch ex As Exception
            Throw New Exception("BeginTransaction Error " + ex.Message, ex)
        End Try
    End Sub

    Public Sub CommitTransaction()
        Try
            ' Without a transaction this does nothing. Either way, _trn is cleared in Finally, so
            ' later commands run outside a transaction even when Commit fails.
            If _trn IsNot Nothing Then
                _trn.Commit()
            End If
        Catch ex As OdbcException
            Dim s As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                s = s + ex.Errors(i).Message + " "
            Next
            Throw New Exception(If(s = "", ex.Message, s), ex)
        Catch ex As Exception
            Throw New Exception("CommitTransaction Error " + ex.Message, ex)
        Finally
            _trn = Nothing
        End Try
    End Sub

    Public Sub RollbackTransaction()
        Try
            ' Same rule as CommitTransaction: nothing happens without a transaction, and _trn is
            ' always cleared.
            If _trn IsNot Nothing Then
                _trn.Rollback()
            End If
        Catch ex As OdbcException
            Dim s As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                s = s + ex.Errors(i).Message + " "
            Next
            Throw New Exception(If(s = "", ex.Message, s), ex)
        Catch ex As Exception
            Throw New Exception("RollbackTransaction Error " + ex.Message, ex)
        Finally
            _trn = Nothing
        End Try
    End Sub

    Public Function GetSchema(table As String) As DataTable
        Dim retdt As New DataTable
        Try
            ' Passes the current connection and transaction to OdbcDbIf.ColumnSchema and returns
            ' its table.
            retdt = OdbcDbIf.ColumnSchema(_con, _trn, table)
        Catch ex As OdbcException
            Dim s As String = ""
            For i As Integer = 0 To ex.Errors.Count - 1
                s = s + ex.Errors(i).Message + " "
            Next
            Throw New Exception(If(s = "", ex.Message, s), ex)

        Catch ex As Exception
            Throw New Exception("GetSchema Error " + ex.Message, ex)

        End Try
        Return retdt


    End Function

End Class
