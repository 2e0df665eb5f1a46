' Stand-in for the browser engine (not a real browser): fetching pages over HTTP.
'
' MONO_WEBKIT_HOSTS=host=address:port[,...] sends requests for a named host over plain HTTP to
' that address, while the document keeps its own URL; cookies are kept against that URL in one
' jar shared by every engine in the process, as a browser shares them between its windows.
Namespace Mono.WebKit

    ''' <summary>One page load: a GET, or a form's POST with its body.</summary>
    Friend Class PageRequest
        ''' <summary>
        ''' Each field is set once, in the constructor, and Fetch reads the address, method, body,
        ''' content type and referer from it at the start of a load.
        ''' </summary>
        Friend ReadOnly Url As String
        Friend ReadOnly Method As String
        Friend ReadOnly Body As Byte()
        Friend ReadOnly ContentType As String
        Friend ReadOnly Referer As String

        Friend Sub New(url As String, method As String, body As Byte(), contentType As String, referer As String)
            Me.Url = url
            Me.Method = method
            Me.Body = body
            Me.ContentType = contentType
            Me.Referer = referer
        End Sub
    End Class

    Friend Module Http

        Friend ReadOnly Cookies As New CookieContainer()
        ''' <summary>The host mapping, read from the environment at each request.</summary>
        Private Function Hosts() As Dictionary(Of String, String)
            Dim map As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim setting As String = Environment.GetEnvironmentVariable("MONO_WEBKIT_HOSTS")
            If String.IsNullOrEmpty(setting) Then Return map
            For Each part As String In setting.Split(","c)
                Dim i As Integer = part.IndexOf("="c)
                If i > 0 Then map(part.Substring(0, i).Trim()) = part.Substring(i + 1).Trim()
            Next
            Return map
        End Function

        ''' <summary>The absolute form of an address given to Navigate.</summary>
        Friend Function Normalize(url As String) As String
            url = If(url, "").Trim()
            If url = "" Then Return "about:blank"
            Dim u As Uri = Nothing
            If url.Contains(":") AndAlso Uri.TryCreate(url, UriKind.Absolute, u) Then Return u.AbsoluteUri
            If Uri.TryCreate("http://" & url, UriKind.Absolute, u) Then Return u.AbsoluteUri
            Return url
        End Function

        ''' <summary>An address of a page resolved against the page's own address.</summary>
        Friend Function Resolve(baseUrl As String, relative As String) As String
            Try
                Return New Uri(New Uri(baseUrl), relative).AbsoluteUri
            Catch ex As System.Exception
                Return relative
            End Try
        End Function

        Private Function MapUri(u As Uri) As Uri
            Dim address As String = Nothing
            If Hosts().TryGetValue(u.Host, address) Then Return New Uri("http://" & address & u.PathAndQuery)
            Return u
        End Function

        ''' <summary>A redirect to a mapped address is taken as one to the host it stands for.</summary>
        Private Function Unmap(target As Uri, from As Uri) As Uri
            For Each kv As KeyValuePair(Of String, String) In Hosts()
                If String.Equals(target.Authority, kv.Value, StringComparison.OrdinalIgnoreCase) Then
                    Return New Uri(from.Scheme & "://" & kv.Key & target.PathAndQuery & target.Fragment)
                End If
            Next
            Return target
        End Function

        ''' <summary>Fetches the page, following redirects, and parses it.</summary>
        Friend Function Fetch(req As PageRequest, engine As Engine) As Doc
            Dim url As String = req.Url
            Dim method As String = req.Method
            Dim body As Byte() = req.Body
            Dim contentType As String = req.ContentType
            For hop As Integer = 0 To 20
                Dim u As New Uri(url)
                If u.Scheme = "about" Then Return Doc.Parse(engine, url, "<html><head><title></title></head><body></body></html>", "utf-8")
                ' Only about:, http and https addresses load here; a browser also opens file: and
                ' data: addresses, which this stub turns into an error page.
                If u.Scheme <> Uri.UriSchemeHttp AndAlso u.Scheme <> Uri.UriSchemeHttps Then
                    Return Doc.ErrorPage(engine, url, "unsupported address")
                End If

                Dim hr As HttpWebRequest = DirectCast(WebRequest.Create(MapUri(u)), HttpWebRequest)
                hr.AllowAutoRedirect = False
                ' A fresh connection for each request: a kept-alive one that the server has closed
                ' in the meantime makes Mono's next request on it fail.
                hr.KeepAlive = False
                hr.ServicePoint.ConnectionLimit = 16
                hr.Method = method
                ' The agent string claims Internet Explorer 7, whereas WebKit sends its own agent
                ' string naming AppleWebKit.
                hr.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 6.1; mono-webkit stand-in)"
                hr.Accept = "*/*"
                hr.Timeout = 60000
                hr.ReadWriteTimeout = 60000
                ' Accept-Language is always ja here, where a browser sends the languages set by
                ' its user.
                hr.Headers("Accept-Language") = "ja"
                If Not String.IsNullOrEmpty(req.Referer) AndAlso req.Referer.StartsWith("http") Then hr.Referer = req.Referer
                Dim cookieHeader As String = Cookies.GetCookieHeader(u)
                If cookieHeader <> "" Then hr.Headers("Cookie") = cookieHeader
                If body IsNot Nothing Then
                    hr.ContentType = contentType
                    hr.ContentLength = body.Length
                    Using s As Stream = hr.GetRequestStream()
                        s.Write(body, 0, body.Length)
                    End Using
                End If

                Dim resp As HttpWebResponse
                Try
                    resp = DirectCast(hr.GetResponse(), HttpWebResponse)
                Catch ex As WebException When ex.Response IsNot Nothing
                    resp = DirectCast(ex.Response, HttpWebResponse)
                End Try

                Using resp
                    KeepCookies(u, resp)
                    Dim code As Integer = CInt(resp.StatusCode)
                    Dim location As String = resp.Headers("Location")
                    If code >= 300 AndAlso code < 400 AndAlso code <> 304 AndAlso Not String.IsNullOrEmpty(location) Then
                        url = Unmap(New Uri(u, location), u).AbsoluteUri
                        If code = 303 OrElse ((code = 301 OrElse code = 302) AndAlso method = "POST") Then
                            method = "GET"
                            body = Nothing
                            contentType = Nothing
                        End If
                        Continue For
                    End If
                    Dim data As Byte()
                    Using s As Stream = resp.GetResponseStream(), ms As New MemoryStream()
                        s.CopyTo(ms)
                        data = ms.ToArray()
                    End Using
                    Dim charset As String = Nothing
                    Dim text As String = Decode(data, resp.ContentType, charset)
                    Return Doc.Parse(engine, u.AbsoluteUri, text, charset)
                End Using
            Next
            Return Doc.ErrorPage(engine, url, "too many redirects")
        End Function

        Private Sub KeepCookies(u As Uri, resp As HttpWebResponse)
            Dim values As String() = resp.Headers.GetValues("Set-Cookie")
            If values Is Nothing Then Return
            ' A header list may have split "expires=Wdy, DD Mon YYYY" at its comma: join it again.
            Dim pieces As New List(Of String)
            For Each v As String In values
                If pieces.Count > 0 AndAlso Regex.IsMatch(pieces(pieces.Count - 1), "expires\s*=\s*[A-Za-z]{3,9}$", RegexOptions.IgnoreCase) Then
                    pieces(pieces.Count - 1) &= "," & v
                Else
                    pieces.Add(v.Trim())
                End If
            Next
            For Each c As String In pieces
                Try
                    Cookies.SetCookies(u, c)
                Catch ex As System.Exception
                    Console.Error.WriteLine("mono-webkit: cookie not kept (" & ex.Message & "): " & c)
                End Try
            Next
        End Sub

        Private Function Decode(data As Byte(), contentType As String, ByRef charset As String) As String
            Dim m As Match = Regex.Match(If(contentType, ""), "charset\s*=\s*[""']?([\w.:-]+)", RegexOptions.IgnoreCase)
            If m.Success Then
                charset = m.Groups(1).Value
            Else
                Dim head As String = Encoding.GetEncoding(28591).GetString(data, 0, Math.Min(data.Length, 4096))
                m = Regex.Match(head, "<meta[^>]+charset\s*=\s*[""']?([\w.:-]+)", RegexOptions.IgnoreCase)
                If m.Success Then charset = m.Groups(1).Value
            End If
            ' With no charset in the header, in a meta tag or given by a UTF-8 mark, UTF-8 is
            ' used; a browser falls back to a legacy encoding chosen by locale instead.
            Dim enc As Encoding = Encoding.UTF8
            If charset IsNot Nothing Then
                Try
                    enc = Encoding.GetEncoding(charset)
                Catch ex As System.Exception
                    enc = Encoding.UTF8
                End Try
            End If
            If data.Length >= 3 AndAlso data(0) = &HEF AndAlso data(1) = &HBB AndAlso data(2) = &HBF Then
                enc = Encoding.UTF8
            End If
            charset = enc.WebName
            Return enc.GetString(data).TrimStart(ChrW(&HFEFF))
        End Function

    End Module

End Namespace
