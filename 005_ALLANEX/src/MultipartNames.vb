''' <summary>
''' Mono reads the field names of a multipart post (a form with a FileUpload) byte by byte, as
''' ISO-8859-1, while the browser sends them in UTF-8. Before a page reads the form, the names are
''' decoded again, so that controls with Japanese IDs (FileUp県, 読込開始 ...) find their values and
''' files. Registered in each part's Web.config.
''' </summary>
Public Class MultipartNames
    Implements IHttpModule

    Public Sub Init(app As HttpApplication) Implements IHttpModule.Init
        AddHandler app.BeginRequest, AddressOf Redecode
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub

    Private Shared Sub Redecode(sender As Object, e As EventArgs)
        Dim request As HttpRequest = DirectCast(sender, HttpApplication).Request
        If request.ContentType Is Nothing OrElse Not request.ContentType.StartsWith("multipart/form-data", StringComparison.OrdinalIgnoreCase) Then Return
        Dim latin1 As Encoding = Encoding.GetEncoding("iso-8859-1")
        Dim readOnlyFlag As PropertyInfo = GetType(NameObjectCollectionBase).GetProperty("IsReadOnly", BindingFlags.Instance Or BindingFlags.NonPublic)

        Dim form As NameValueCollection = request.Form
        readOnlyFlag.SetValue(form, False)
        For Each key As String In form.AllKeys.Where(Function(k) Misread(k)).ToList()
            Dim values As String() = form.GetValues(key)
            form.Remove(key)
            For Each value As String In values
                form.Add(Encoding.UTF8.GetString(latin1.GetBytes(key)), value)
            Next
        Next
        readOnlyFlag.SetValue(form, True)

        Dim files As HttpFileCollection = request.Files
        Dim baseRemove As MethodInfo = GetType(NameObjectCollectionBase).GetMethod("BaseRemove", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim baseAdd As MethodInfo = GetType(NameObjectCollectionBase).GetMethod("BaseAdd", BindingFlags.Instance Or BindingFlags.NonPublic)
        readOnlyFlag.SetValue(files, False)
        ' A FileUpload with multiple posts several files under one name: every one is kept.
        For Each key As String In files.AllKeys.Where(Function(k) Misread(k)).Distinct().ToList()
            Dim posted = Enumerable.Range(0, files.Count).Where(Function(i) files.GetKey(i) = key).Select(Function(i) files(i)).ToList()
            baseRemove.Invoke(files, {key})
            For Each file As HttpPostedFile In posted
                baseAdd.Invoke(files, {Encoding.UTF8.GetString(latin1.GetBytes(key)), file})
            Next
        Next
        readOnlyFlag.SetValue(files, True)
    End Sub

    ' A name read as ISO-8859-1 from UTF-8 bytes: every character below 256, some above 127.
    Private Shared Function Misread(key As String) As Boolean
        Return key IsNot Nothing AndAlso key.Any(Function(c) AscW(c) > 127) AndAlso key.All(Function(c) AscW(c) < 256)
    End Function
End Class
