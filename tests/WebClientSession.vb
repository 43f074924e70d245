
''' <summary>
''' A browser's session with the site: GET a page, then post it back as the browser would, with its
''' hidden fields (__VIEWSTATE, __EVENTVALIDATION ...), its fields' values, and the button pressed.
''' Cookies (the session and klparam) are kept; redirects are followed.
''' </summary>
Public Class WebClientSession
    ''' <summary>
    ''' Each entry is name, path, value; SendWithCookies replaces an entry with the same name and
    ''' path, so one name may be held under several paths.
    ''' </summary>
    Private ReadOnly cookieJar As New List(Of Tuple(Of String, String, String))
    ''' <summary>
    ''' Cookies and redirects are switched off in the handler because SendWithCookies and SendOnce
    ''' handle both themselves.
    ''' </summary>
    Private ReadOnly client As HttpClient

    ''' <summary>
    ''' The final address after redirects; Get resolves relative paths against it, and FormAction
    ''' resolves the form's action.
    ''' </summary>
    Public Property Url As Uri
    Public Property Html As String = ""
    ''' <summary>
    ''' The raw body of the last response, for images or PDFs; Html is filled only when the content
    ''' type starts with text, and is "" otherwise.
    ''' </summary>
    Public Property Bytes As Byte()
    Public Property ContentType As String = ""

    Public Sub New()
        client = New HttpClient(New HttpClientHandler() With {.UseCookies = False, .AllowAutoRedirect = False})
        client.Timeout = TimeSpan.FromMinutes(5)
        ' Starting at the site root lets the first Get use a path such as "KLKYO/Login.aspx".
        Url = New Uri(SiteFixture.BaseUrl)
    End Sub

    ''' <summary>GETs a path (relative to the current page, or absolute from the site's root).</summary>
    Public Function [Get](path As String) As String
        ' From /KLKYO/KLMENU.aspx, "x.aspx" resolves to /KLKYO/x.aspx, while "/KLKYO/y.aspx"
        ' starts from the root.
        Dim target = New Uri(Url, path)
        Return Send(Function() New HttpRequestMessage(HttpMethod.Get, target))
    End Function

    ''' <summary>Posts the current page's form back with the given fields changed and the named button.</summary>
    Public Function Post(fields As IDictionary(Of String, String), Optional button As String = Nothing,
                         Optional imageButton As String = Nothing) As String
        ' The fields are scraped from the current Html before anything is sent; a Nothing value in
        ' fields drops that field from the post.
        Return PostForm(FormFields(fields, button, imageButton))
    End Function

    ''' <summary>Posts back with an uploaded file (and moreFiles, as a FileUpload with multiple sends them)
    ''' in the named FileUpload, as multipart with the field names in UTF-8, as a browser sends them.</summary>
    Public Function PostFile(fields As IDictionary(Of String, String), fileField As String, fileName As String,
                             content As Byte(), Optional button As String = Nothing,
                             Optional moreFiles As IDictionary(Of String, Byte()) = Nothing) As String
        ' A random GUID in the boundary keeps it from occurring inside the field values or the
        ' file bytes.
        Dim boundary = "----test" & Guid.NewGuid().ToString("N")
        Dim body As New MemoryStream()
        Dim write = Sub(s As String)
                        Dim b = Encoding.UTF8.GetBytes(s)
                        body.Write(b, 0, b.Length)
                    End Sub
        For Each pair In FormFields(fields, button, Nothing)
            write("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & pair.Key & """" & vbCrLf & vbCrLf & pair.Value & vbCrLf)
        Next
        ' The main file comes first, then each of moreFiles, all under the same field name; each
        ' dictionary key becomes that part's filename.
        For Each f In {New KeyValuePair(Of String, Byte())(fileName, content)}.Concat(If(moreFiles, New Dictionary(Of String, Byte())))
            write("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & fileField & """; filename=""" & f.Key & """" & vbCrLf &
                  "Content-Type: application/octet-stream" & vbCrLf & vbCrLf)
            ' The file bytes are written raw, not through write, so binary content is not
            ' re-encoded as UTF-8.
            body.Write(f.Value, 0, f.Value.Length)
            write(vbCrLf)
        Next
        write("--" & boundary & "--" & vbCrLf)
        ' The action is read now, because Send replaces Html with the response page.
        Dim action = FormAction()
        Dim bytes = body.ToArray()
        ' Each attempt builds a new message because an HttpRequestMessage cannot be sent twice and
        ' Send may retry; the captured bytes make a retry send an identical body.
        Return Send(Function()
                        Dim payload As New ByteArrayContent(bytes)
                        payload.Headers.TryAddWithoutValidation("Content-Type", "multipart/form-data; boundary=" & boundary)
                        Return New HttpRequestMessage(HttpMethod.Post, action) With {.Content = payload}
                    End Function)
    End Function

    ''' <summary>The page's visible text, tags and scripts removed, spaces collapsed.</summary>
    Public ReadOnly Property Text As String
        Get
            ' Scripts and styles go first so their code is not counted as text; (?s) lets both
            ' alternatives span lines.
            Dim t = Regex.Replace(Html, "(?s)<script.*?</script>|<style.*?</style>", "")
            ' Each tag becomes a space, so words in adjacent cells do not run together.
            t = Regex.Replace(t, "<[^>]+>", " ")
            ' Decoding comes after tag removal, so an encoded &lt; in the text is not mistaken for
            ' a tag; the result may begin or end with a single space.
            Return Regex.Replace(HttpUtility.HtmlDecode(t), "\s+", " ")
        End Get
    End Property

    ''' <summary>The value of an input field or the text of a span/label of the current page.</summary>
    Public Function Value(id As String) As String
        ' Inputs are tried first; an input without a value attribute yields "".
        Dim m = Regex.Match(Html, "<input[^>]*\bid=""" & Regex.Escape(id) & """[^>]*>")
        If m.Success Then
            Dim v = Regex.Match(m.Value, "\bvalue=""([^""]*)""")
            Return If(v.Success, HttpUtility.HtmlDecode(v.Groups(1).Value), "")
        End If
        ' The \1 backreference requires the matching closing tag; returns Nothing when no element
        ' has this id, unlike the "" returned for a value-less input.
        m = Regex.Match(Html, "<(span|label|textarea)[^>]*\bid=""" & Regex.Escape(id) & """[^>]*>(?<t>.*?)</\1>", RegexOptions.Singleline)
        Return If(m.Success, HttpUtility.HtmlDecode(m.Groups("t").Value), Nothing)
    End Function

    ''' <summary>The options of a select: text and value.</summary>
    Public Function Options(id As String) As List(Of KeyValuePair(Of String, String))
        Dim list As New List(Of KeyValuePair(Of String, String))
        ' When no select matches, Groups(1).Value is "", so the list comes back empty rather than
        ' failing.
        Dim m = Regex.Match(Html, "<select[^>]*\bid=""" & Regex.Escape(id) & """[^>]*>(.*?)</select>", RegexOptions.Singleline)
        ' Only options whose value attribute precedes the closing > and whose text holds no markup
        ' are matched.
        For Each o As Match In Regex.Matches(m.Groups(1).Value, "<option[^>]*value=""([^""]*)""[^>]*>([^<]*)</option>")
            list.Add(New KeyValuePair(Of String, String)(HttpUtility.HtmlDecode(o.Groups(2).Value), HttpUtility.HtmlDecode(o.Groups(1).Value)))
        Next
        Return list
    End Function

    Public Function IsDisabled(id As String) As Boolean
        Dim m = Regex.Match(Html, "<input[^>]*\bid=""" & Regex.Escape(id) & """[^>]*>")
        ' Either the disabled attribute or the aspNetDisabled class counts as disabled.
        Return m.Success AndAlso (m.Value.Contains("disabled=""disabled""") OrElse m.Value.Contains("aspNetDisabled"))
    End Function

    Private Function FormFields(fields As IDictionary(Of String, String), button As String, imageButton As String) As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        ' Mirrors what a browser submits: hidden, text and password inputs always, and checkboxes
        ' and radios only when checked; submit and image inputs fall through, so only the pressed
        ' button is added later.
        For Each m As Match In Regex.Matches(Html, "<input[^>]*>")
            Dim name = Attr(m.Value, "name")
            If name Is Nothing Then Continue For
            ' A missing type attribute is treated as text, as HTML does.
            Dim type = If(Attr(m.Value, "type"), "text").ToLowerInvariant()
            Select Case type
                Case "hidden", "text", "password"
                    form(name) = If(Attr(m.Value, "value"), "")
                Case "checkbox", "radio"
                    ' A checked box without a value attribute sends "on", the browser default.
                    If m.Value.Contains("checked=""checked""") Then form(name) = If(Attr(m.Value, "value"), "on")
            End Select
        Next
        For Each m As Match In Regex.Matches(Html, "<select[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim name = Attr(m.Value, "name")
            ' Takes the selected option, or else the first option, as a browser does for a single
            ' select; the pattern only finds selected when it precedes value.
            Dim selected = Regex.Match(m.Groups(1).Value, "<option[^>]*selected=""selected""[^>]*value=""([^""]*)""")
            If Not selected.Success Then selected = Regex.Match(m.Groups(1).Value, "<option[^>]*value=""([^""]*)""")
            If name IsNot Nothing AndAlso selected.Success Then form(name) = HttpUtility.HtmlDecode(selected.Groups(1).Value)
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            Dim name = Attr(m.Value, "name")
            If name IsNot Nothing Then form(name) = HttpUtility.HtmlDecode(m.Groups(1).Value)
        Next
        If fields IsNot Nothing Then
            For Each pair In fields
                ' Overrides apply after scraping, so they win; a Nothing value removes the field
                ' entirely.
                If pair.Value Is Nothing Then form.Remove(pair.Key) Else form(pair.Key) = pair.Value
            Next
        End If
        ' A submit button is identified by its name being present in the post, so an empty value
        ' suffices.
        If button IsNot Nothing Then form(button) = ""
        If imageButton IsNot Nothing Then
            ' An image button posts click coordinates as name.x and name.y; any point works, so 1
            ' and 1 are used.
            form(imageButton & ".x") = "1"
            form(imageButton & ".y") = "1"
        End If
        Return form
    End Function

    Private Function PostForm(form As Dictionary(Of String, String)) As String
        Dim action = FormAction()
        Return Send(Function() New HttpRequestMessage(HttpMethod.Post, action) With {.Content = New FormUrlEncodedContent(form)})
    End Function

    Private Function FormAction() As Uri
        ' With no action attribute, or no form at all, the empty relative URI posts back to the
        ' current page.
        Dim action = Attr(Regex.Match(Html, "<form[^>]*>").Value, "action")
        Return New Uri(Url, If(action, ""))
    End Function

    ' Mono 6.8 now and then answers a request whose page ends the response (Response.Redirect) with a
    ' 500 "Unable to reset abort" (ThreadStateException, a race in its thread abort); a browser's
    ' retry goes through, and so does the session's, once.
    Private Function Send(makeRequest As Func(Of HttpRequestMessage)) As String
        Try
            ' makeRequest runs again for the retry, because the first message has already been
            ' sent; only this one exception message is retried, and only once.
            Return SendOnce(makeRequest())
        Catch ex As HttpRequestException When ex.Message.Contains("Unable to reset abort because no abort was requested")
            Return SendOnce(makeRequest())
        End Try
    End Function

    Private Function SendOnce(request As HttpRequestMessage) As String
        Dim response = SendWithCookies(request)
        ' Each redirect is followed as a GET, as a browser does after a POST, and resolved against
        ' the request that produced it; Location is unescaped and then UTF-8-decoded via
        ' HeaderText, so Japanese page names resolve.
        While CInt(response.StatusCode) >= 300 AndAlso CInt(response.StatusCode) < 400 AndAlso response.Headers.Contains("Location")
            Dim target = New Uri(response.RequestMessage.RequestUri, HeaderText(Uri.UnescapeDataString(response.Headers.GetValues("Location").First())))
            response.Dispose()
            response = SendWithCookies(New HttpRequestMessage(HttpMethod.Get, target))
        End While
        Using response
            ' Taken from the last request, so callers see the page they landed on, not the one
            ' they asked for.
            Url = response.RequestMessage.RequestUri
            Bytes = response.Content.ReadAsByteArrayAsync().Result
            ContentType = If(response.Content.Headers.ContentType?.MediaType, "")
            Html = If(ContentType.StartsWith("text"), Encoding.UTF8.GetString(Bytes), "")
            ' Throws only after Url, Bytes and Html are stored, so the message carries the error
            ' page's body.
            If response.StatusCode >= HttpStatusCode.BadRequest Then
                Throw New HttpRequestException(CInt(response.StatusCode) & " " & Url.ToString() & vbLf & Html)
            End If
            Return Html
        End Using
    End Function

    ' Cookies kept as a browser keeps them (name, value, path): the klparam value holds commas,
    ' which HttpClient's own cookie handling would split.
    Private Function SendWithCookies(request As HttpRequestMessage) As HttpResponseMessage
        Dim path = request.RequestUri.AbsolutePath
        ' A cookie with path /KLKYO matches /KLKYO and /KLKYO/Login.aspx but not /KLKYOX; when one
        ' name matches under several paths, only the longest path is sent.
        Dim sent = cookieJar.Where(Function(c) path = c.Item2 OrElse path.StartsWith(c.Item2.TrimEnd("/"c) & "/")) _
                            .GroupBy(Function(c) c.Item1).Select(Function(g) g.OrderByDescending(Function(c) c.Item2.Length).First())
        If sent.Any() Then request.Headers.Add("Cookie", String.Join("; ", sent.Select(Function(c) c.Item1 & "=" & c.Item3)))
        Dim response = client.SendAsync(request).Result
        Dim setCookies As IEnumerable(Of String) = Nothing
        If response.Headers.TryGetValues("Set-Cookie", setCookies) Then
            For Each header In setCookies
                Dim parts = HeaderText(header).Split(";"c)
                ' The name and value are split on the first "=" only, so a value containing "=" or
                ' commas stays whole.
                Dim nameValue = parts(0).Split({"="c}, 2)
                Dim cookiePath = parts.Skip(1).Select(Function(a) a.Trim()).FirstOrDefault(Function(a) a.StartsWith("path=", StringComparison.OrdinalIgnoreCase))
                ' Without a path attribute, the path defaults to the request's directory:
                ' /KLKYO/Login.aspx gives /KLKYO/.
                cookiePath = If(cookiePath Is Nothing, path.Substring(0, path.LastIndexOf("/"c) + 1), cookiePath.Substring(5))
                Dim expires = parts.Select(Function(a) a.Trim()).FirstOrDefault(Function(a) a.StartsWith("expires=", StringComparison.OrdinalIgnoreCase))
                Dim expiry As DateTime
                ' A past, parsable expires date marks a deletion; an unparsable one leaves the
                ' cookie kept.
                Dim expired = expires IsNot Nothing AndAlso DateTime.TryParse(expires.Substring(8), System.Globalization.CultureInfo.InvariantCulture,
                                  System.Globalization.DateTimeStyles.AdjustToUniversal, expiry) AndAlso expiry < DateTime.UtcNow
                ' Any cookie with the same name and path is replaced; an expired one is only
                ' removed.
                cookieJar.RemoveAll(Function(c) c.Item1 = nameValue(0).Trim() AndAlso c.Item2 = cookiePath)
                If Not expired Then cookieJar.Add(Tuple.Create(nameValue(0).Trim(), cookiePath, If(nameValue.Length > 1, nameValue(1), "")))
            Next
        End If
        Return response
    End Function

    ' Header values arrive as ISO-8859-1 text; the site writes UTF-8 (Japanese page names).
    Private Shared Function HeaderText(value As String) As String
        ' Text is reinterpreted only when every character fits in one byte and some exceed 127,
        ' meaning UTF-8 bytes read as Latin-1; plain ASCII and already-wide text pass through
        ' unchanged.
        If value.Any(Function(ch) AscW(ch) > 255) OrElse Not value.Any(Function(ch) AscW(ch) > 127) Then Return value
        Return Encoding.UTF8.GetString(Encoding.GetEncoding("iso-8859-1").GetBytes(value))
    End Function

    Private Shared Function Attr(tag As String, name As String) As String
        ' Only a double-quoted attribute is found, and its first occurrence in the tag is taken.
        Dim m = Regex.Match(tag, "\b" & name & "=""([^""]*)""")
        Return If(m.Success, HttpUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function
End Class
