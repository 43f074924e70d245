''' <summary>
''' Starts the program with the start script (the solution is already built) on a port of its own,
''' and stops it at the end. Every test class joins the collection "Site", so they run one at a time.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    Public Shared ReadOnly Root As String = FindRoot()
    Public Shared ReadOnly Port As String = If(Environment.GetEnvironmentVariable("TEST_PORT"), "8180")
    Public Shared ReadOnly RunDir As String = Path.Combine(Root, "run", "test-" & Port)
    Public Shared ReadOnly PgPort As String = (Integer.Parse(Port) + 10000).ToString()

    Public Sub New()
        Dim output As String = Script("serve")
        If Not output.Contains("HTTP 200") Then Throw New Exception("The site did not start: " & output)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Script("stop")
    End Sub

    Public Shared ReadOnly Property BaseUrl As String
        Get
            Return "http://127.0.0.1:" & Port & "/"
        End Get
    End Property

    ''' <summary>The first column of the first row, as psql prints it; "" when there is none.</summary>
    Public Shared Function Scalar(database As String, sql As String) As String
        Dim lines = Run("psql", "-h 127.0.0.1 -p " & PgPort & " -U kokuho -d " & database & " -At -c """ & sql.Replace("""", "\""") & """", Nothing)
        Return lines.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault()?.Split("|"c)(0)
    End Function

    ''' <summary>Runs SQL (setting up a test's input) in a database.</summary>
    Public Shared Sub Execute(database As String, sql As String)
        Run("psql", "-h 127.0.0.1 -p " & PgPort & " -U kokuho -v ON_ERROR_STOP=1 -d " & database & " -q -c """ & sql.Replace("""", "\""") & """", Nothing)
    End Sub

    Private Shared Function Script(name As String) As String
        Dim env As New Dictionary(Of String, String) From {{"PORT", Port}, {"RUN", RunDir}, {"SKIP_BUILD", "1"}}
        Return Run(Path.Combine(Root, name), "", env)
    End Function

    Private Shared Function Run(file As String, args As String, env As Dictionary(Of String, String)) As String
        Dim info As New Diagnostics.ProcessStartInfo(file, args) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = Root}
        If env IsNot Nothing Then
            For Each pair In env
                info.EnvironmentVariables(pair.Key) = pair.Value
            Next
        End If
        Using p = Diagnostics.Process.Start(info)
            Dim errors = p.StandardError.ReadToEndAsync()
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception(file & " " & args & ": " & output & errors.Result)
            Return output
        End Using
    End Function

    Private Shared Function FindRoot() As String
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(dir, "serve"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        End While
        Return dir
    End Function
End Class

<CollectionDefinition("Site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class
