Imports System.Reflection

''' <summary>
''' Mono 6.8 reads the names of multipart/form-data parts byte by byte as Latin-1, so what a browser
''' posts under a Japanese name (the radio groups 入出/種別, the hidden field 処理, the button
''' 事業月報保険者, the file of FileUp県 ...) is not found under that name, and the pages with a
''' FileUpload (基FMENU1, 基FMENU2) post multipart. Before the page reads the form, the names are read
''' again as the UTF-8 the browser sent them in.
''' </summary>
Public Class MultipartNameModule
    Implements IHttpModule

    Public Sub Init(ByVal app As HttpApplication) Implements IHttpModule.Init
        AddHandler app.BeginRequest, Sub(sender As Object, e As EventArgs)
                                         Dim req As HttpRequest = CType(sender, HttpApplication).Request
                                         If req.ContentType.StartsWith("multipart/form-data", StringComparison.OrdinalIgnoreCase) Then
                                             名前訂正(req.Form)
                                             名前訂正(req.Files)
                                         End If
                                     End Sub
    End Sub

    Private Shared Sub 名前訂正(ByVal col As Specialized.NameObjectCollectionBase)
        Dim t As Type = GetType(Specialized.NameObjectCollectionBase)
        Dim f As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim ro As PropertyInfo = t.GetProperty("IsReadOnly", f)
        Dim keys() As String = CType(t.GetMethod("BaseGetAllKeys", f).Invoke(col, Nothing), String())
        ro.SetValue(col, False, Nothing)
        For Each key As String In keys
            If key Is Nothing Then Continue For
            Dim utf8 As String = Encoding.UTF8.GetString(Encoding.GetEncoding(28591).GetBytes(key))
            If utf8 = key Then Continue For
            Dim value As Object = t.GetMethod("BaseGet", f, Nothing, {GetType(String)}, Nothing).Invoke(col, {key})
            t.GetMethod("BaseRemove", f).Invoke(col, {key})
            t.GetMethod("BaseAdd", f).Invoke(col, {utf8, value})
        Next
        ro.SetValue(col, True, Nothing)
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub
End Class
