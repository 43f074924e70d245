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
        ' The applications the tests use are loaded before the first test, by a request that redirects
        ' nowhere: Mono 6.8 now and then leaves the thread abort of a page's Response.Redirect pending,
        ' and it ends the next application load on that thread (fastcgi.log: "Thread was being aborted"
        ' in CreateDomain; nginx answers 502), and a reload can end the same way.
        Using client As New HttpClient()
            For Each app In {"KLKYO", "ALLANEX2024", "LANRITRA2024", "ELNORIX", "ELNORIX2024", "ELNORIX2025", "TELVENIA2024", "TELVENIA2025", "GALDATEC2024"}
                client.GetAsync(BaseUrl & app & "/Images/blank.gif").Result.Dispose()
            Next
        End Using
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

    ''' <summary>The text a PDF of the ReportViewer stand-in shows (IPA Gothic, Identity-H): the glyphs
    ''' read back through the fonts' ToUnicode maps, one line after another, each ended by "|".</summary>
    Public Shared Function PdfText(pdf As Byte()) As String
        Dim r As New iTextSharp.text.pdf.PdfReader(pdf)
        Dim map As New Dictionary(Of Integer, Char)
        For i As Integer = 1 To r.XrefSize - 1
            Dim st = TryCast(r.GetPdfObject(i), iTextSharp.text.pdf.PrStream)
            If st Is Nothing Then Continue For
            Dim cmap = Encoding.GetEncoding(28591).GetString(iTextSharp.text.pdf.PdfReader.GetStreamBytes(st))
            For Each m As Match In Regex.Matches(cmap, "<([0-9a-fA-F]+)>\s*<([0-9a-fA-F]+)>\s*<([0-9a-fA-F]+)>")
                For c As Integer = Convert.ToInt32(m.Groups(1).Value, 16) To Convert.ToInt32(m.Groups(2).Value, 16)
                    map(c) = ChrW(Convert.ToInt32(m.Groups(3).Value, 16) + c - Convert.ToInt32(m.Groups(1).Value, 16))
                Next
            Next
        Next
        Dim text As New StringBuilder
        For p As Integer = 1 To r.NumberOfPages
            Dim parser As New iTextSharp.text.pdf.PdfContentParser(New iTextSharp.text.pdf.PrTokeniser(r.GetPageContent(p)))
            Dim ops As New List(Of iTextSharp.text.pdf.PdfObject)
            Do While parser.Parse(ops).Count > 0
                Select Case ops(ops.Count - 1).ToString()
                    Case "Tj"
                        Dim b = DirectCast(ops(0), iTextSharp.text.pdf.PdfString).GetOriginalBytes()
                        For k = 0 To b.Length - 2 Step 2
                            Dim c As Char
                            If map.TryGetValue(b(k) * 256 + b(k + 1), c) Then text.Append(c)
                        Next
                    Case "ET", "Td", "TD", "T*"
                        If text.Length > 0 AndAlso text(text.Length - 1) <> "|"c Then text.Append("|")
                End Select
            Loop
        Next
        Return text.ToString()
    End Function

    ''' <summary>The values of one data column in the stand-in's PDF (a row prints name=value pairs), row by row.</summary>
    Public Shared Function PdfCells(pdf As Byte(), column As String) As String()
        Return Regex.Matches(PdfText(pdf), "(?<=^|\||  )" & Regex.Escape(column) & "=(.*?)(?=  |\|)").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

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
