' Stand-in for the auction site www.mbok.jp (モバオク): HTTP server, sessions and request routing.
' Start: mono mbok.exe PORT DATAFILE

Public Module Program
    Private ReadOnly MyPages() As String = {"/_my1", "/_my2", "/_my3", "/_my6", "/_i", "/_ia_r", "/_ia_r2", "/_ia_c", "/_tr1", "/_tr8", "/_u"}
    Private ReadOnly ReauthPages() As String = {"/_ia_r", "/_ia_r2", "/_ia_c", "/_my3", "/_my6"}

    Public Sub Main(args() As String)
        Store.Load(args(1))
        Dim listener As New Net.HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("mbok stand-in listening on 127.0.0.1:" & args(0))
        Console.Out.Flush()
        Do
            Dim ctx As Net.HttpListenerContext = listener.GetContext()
            Try
                Handle(ctx)
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
                Try
                    Send(ctx, 500, Nothing, Pages.Html("モバオク - エラー", Nothing, "<p>サーバーエラー</p>"))
                Catch
                End Try
            End Try
        Loop
    End Sub

    Private Sub Send(ctx As Net.HttpListenerContext, status As Integer, cookie As String, html As String)
        Dim bytes() As Byte = New Text.UTF8Encoding(False).GetBytes(html)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "text/html; charset=utf-8"
        If cookie IsNot Nothing Then ctx.Response.AppendHeader("Set-Cookie", "sid=" & cookie & "; Path=/")
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.OutputStream.Close()
    End Sub

    Private Sub Handle(ctx As Net.HttpListenerContext)
        Dim req As Net.HttpListenerRequest = ctx.Request
        Dim raw As String = req.RawUrl
        If raw.StartsWith("http") Then raw = New Uri(raw).PathAndQuery
        Dim path As String = raw, query As String = ""
        If raw.Contains("?") Then
            path = raw.Substring(0, raw.IndexOf("?"))
            query = raw.Substring(raw.IndexOf("?") + 1)
        End If
        Dim here As String = "https://www.mbok.jp" & raw
        Dim q As Specialized.NameValueCollection = Web.HttpUtility.ParseQueryString(query, Text.Encoding.UTF8)
        Dim isPost As Boolean = req.HttpMethod = "POST"
        Dim f As New Specialized.NameValueCollection()
        If isPost Then
            Dim body As String = New IO.StreamReader(req.InputStream, Text.Encoding.UTF8).ReadToEnd()
            f = Web.HttpUtility.ParseQueryString(body, Text.Encoding.UTF8)
        End If

        Dim sid As String = Nothing
        Dim sess As Session = Nothing
        Dim ck As String = req.Headers("Cookie")
        If ck IsNot Nothing Then
            For Each part As String In ck.Split(";"c)
                Dim kv() As String = part.Trim().Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso kv(0) = "sid" AndAlso Sessions.ContainsKey(kv(1)) Then
                    sid = kv(1)
                    sess = Sessions(kv(1))
                End If
            Next
        End If
        Dim newCookie As String = Nothing

        If path = "/_lo" Then
            If sid IsNot Nothing Then Sessions.Remove(sid)
            Send(ctx, 200, Nothing, Pages.Login("https://www.mbok.jp/_my2", False))
            Return
        End If
        If Array.IndexOf(MyPages, path) < 0 Then
            Send(ctx, 404, Nothing, Pages.Html("モバオク - ページが見つかりません", sess, "<p>ページが見つかりません。</p>"))
            Return
        End If

        ' login form posted: a right pair opens a session and the page asked for is answered
        If isPost AndAlso f("mail") IsNot Nothing Then
            Dim acc As Account = FindAccount(f("mail"), f("_pw"))
            If acc Is Nothing Then
                Send(ctx, 200, Nothing, Pages.Login(here, True))
                Return
            End If
            newCookie = Guid.NewGuid().ToString("N")
            sess = New Session With {.Acc = acc}
            Sessions(newCookie) = sess
            isPost = False
        End If
        If sess Is Nothing Then
            Send(ctx, 200, Nothing, Pages.Login(here, False))
            Return
        End If

        ' re-authentication by PC password
        If Array.IndexOf(ReauthPages, path) >= 0 Then
            If isPost AndAlso f("_pw") IsNot Nothing Then
                If f("_pw") <> sess.Acc.Pw Then
                    Send(ctx, 200, newCookie, Pages.Reauth(sess, here, True))
                    Return
                End If
                sess.Reauth = True
                isPost = False
            End If
            If Not sess.Reauth Then
                Send(ctx, 200, newCookie, Pages.Reauth(sess, here, False))
                Return
            End If
        End If

        Dim html As String
        Select Case path
            Case "/_my1" : html = Pages.RunningList(sess, PageNo(q))
            Case "/_my2" : html = Pages.EndedList(sess, PageNo(q))
            Case "/_my6" : html = Pages.TradeList(sess, "buy", PageNo(q))
            Case "/_my3" : html = Pages.TradeList(sess, "sell", PageNo(q))
            Case "/_i" : html = Pages.ItemPage(sess, q("i"))
            Case "/_ia_r" : html = Pages.Relist(sess, q("i"), isPost, f)
            Case "/_ia_r2" : html = Pages.RelistDone(sess, q("i"), isPost, f)
            Case "/_ia_c" : html = Pages.Cancel(sess, q("i"), isPost)
            Case "/_tr1" : html = Pages.TradePage(sess, q("tr"))
            Case "/_tr8" : html = Pages.Rate(sess, q("tr"), isPost, f)
            Case Else : html = Pages.UserPage(sess, q("u"))
        End Select
        Send(ctx, 200, newCookie, html)
    End Sub

    Private Function PageNo(q As Specialized.NameValueCollection) As Integer
        Dim n As Integer
        If Integer.TryParse(q("p"), n) AndAlso n >= 1 Then Return n
        Return 1
    End Function
End Module
