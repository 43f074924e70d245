' Stand-in for Microsoft.Reporting.WebForms (the ReportViewer control of Microsoft's report renderer,
' which no registry serves). The renderer is not rebuilt: LocalReport.Render("PDF") returns a plain PDF,
' made with iTextSharp, that names the report (ReportPath), lists the parameters, and shows each data
' source's rows, one paragraph a row with its columns as name=value (readable at any width). The .rdlc
' layouts are not read. Only the members the parts call.

Namespace Microsoft.Reporting.WebForms

    Public Class ReportViewer
        Inherits System.Web.UI.WebControls.WebControl

        Private mLocalReport As New LocalReport

        Public ReadOnly Property LocalReport As LocalReport
            Get
                Return mLocalReport
            End Get
        End Property

        Public Sub Reset()
            mLocalReport = New LocalReport
        End Sub
    End Class

    Public Class ReportDataSource
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class ReportParameter
        Public Property Name As String
        Public Property Values As New List(Of String)

        Public Sub New(name As String, value As String)
            Me.Name = name
            Values.Add(value)
        End Sub
    End Class

    Public Class Warning
        Public Property Message As String
    End Class

    Public Class LocalReport
        Public Property ReportPath As String
        Public ReadOnly Property DataSources As New List(Of ReportDataSource)
        Private ReadOnly mParameters As New List(Of ReportParameter)

        ''' <summary>
        ''' Each call appends, so a parameter set twice is listed twice; the real SetParameters
        ''' replaces the value of a parameter of the same name.
        ''' </summary>
        Public Sub SetParameters(parameters As IEnumerable(Of ReportParameter))
            mParameters.AddRange(parameters)
        End Sub

        Public Sub SetParameters(parameter As ReportParameter)
            mParameters.Add(parameter)
        End Sub

        Public Sub Refresh()
        End Sub

        Public Function Render(format As String) As Byte()
            Return Render(format, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        End Function

        Public Function Render(format As String, deviceInfo As String, ByRef mimeType As String, ByRef encoding As String,
                               ByRef fileNameExtension As String, ByRef streams As String(), ByRef warnings As Warning()) As Byte()
            ' Formats other than PDF throw here, and deviceInfo is ignored, unlike the real
            ' LocalReport, which also renders Excel, Word and image formats.
            If Not String.Equals(format, "PDF", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("This stand-in renders PDF only: " & format)
            End If
            mimeType = "application/pdf"
            encoding = Nothing
            fileNameExtension = "pdf"
            streams = New String() {}
            warnings = New Warning() {}

            Dim font As Font = JapaneseFont(9)
            Using ms As New MemoryStream
                Dim doc As New Document(PageSize.A4.Rotate(), 20, 20, 20, 20)
                PdfWriter.GetInstance(doc, ms)
                doc.Open()
                doc.Add(New Paragraph(Path.GetFileNameWithoutExtension(If(ReportPath, "")), JapaneseFont(14)))
                For Each p As ReportParameter In mParameters
                    doc.Add(New Paragraph(p.Name & ": " & String.Join(", ", p.Values), font))
                Next
                For Each source As ReportDataSource In DataSources
                    Dim table As DataTable = AsTable(source.Value)
                    doc.Add(New Paragraph(source.Name & " (" & If(table Is Nothing, 0, table.Rows.Count) & ")", font))
                    If table Is Nothing Then Continue For
                    For Each row As DataRow In table.Rows
                        doc.Add(New Paragraph(String.Join("  ", table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName & "=" & Convert.ToString(row(c)))), font))
                    Next
                Next
                If DataSources.Count = 0 AndAlso mParameters.Count = 0 Then doc.Add(New Paragraph(" ", font))
                doc.Close()
                Return ms.ToArray()
            End Using
        End Function

        Private Shared Function AsTable(value As Object) As DataTable
            ' A source whose value is a list of objects, which the real control accepts, prints
            ' here as 0 rows; only DataTable, DataView and a DataSet's first table are read.
            If TypeOf value Is DataTable Then Return DirectCast(value, DataTable)
            If TypeOf value Is DataView Then Return DirectCast(value, DataView).ToTable()
            If TypeOf value Is DataSet AndAlso DirectCast(value, DataSet).Tables.Count > 0 Then Return DirectCast(value, DataSet).Tables(0)
            Return Nothing
        End Function

        ' A Japanese TrueType font from Debian's fonts-ipafont-gothic; Helvetica where it is missing.
        Private Shared Function JapaneseFont(size As Single) As Font
            For Each file As String In {"/usr/share/fonts/opentype/ipafont-gothic/ipag.ttf", "/usr/share/fonts/truetype/fonts-japanese-gothic.ttf"}
                If System.IO.File.Exists(file) Then
                    Return New Font(BaseFont.CreateFont(file, BaseFont.IDENTITY_H, BaseFont.EMBEDDED), size)
                End If
            Next
            Return New Font(Font.HELVETICA, size)
        End Function
    End Class

End Namespace
