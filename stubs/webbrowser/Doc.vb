' Stand-in for the browser engine (not a real browser): a loaded page. There is no script
' engine; InvokeScript only carries out the calls Mono's HtmlElement.InvokeMember makes
' ("submit" on a form, "Click" on a button, link or check box).
Namespace Mono.WebKit

    Friend Class Doc
        Inherits NodeBase
        Implements IDocument

        Friend ReadOnly Browser As Engine
        Friend ReadOnly Hap As HtmlAgilityPack.HtmlDocument
        Private ReadOnly docUrl As String
        Private ReadOnly charsetName As String
        Private ReadOnly wrappers As New Dictionary(Of HtmlNode, Elem)
        Private allCache As List(Of Elem)

        ''' <summary>The element that last asked for its document (see Elem.Owner).</summary>
        Friend LastAsker As Elem

        Shared Sub New()
            ' A form holds its fields as children, even where it opens inside a table.
            HtmlNode.ElementsFlags.Remove("form")
        End Sub

        Private Sub New(engine As Engine, url As String, hap As HtmlAgilityPack.HtmlDocument, charset As String)
            Me.Browser = engine
            Me.Hap = hap
            Me.docUrl = url
            Me.charsetName = charset
            OwnerDoc = Me
            Node = hap.DocumentNode
        End Sub

        Friend Shared Function Parse(engine As Engine, url As String, html As String, charset As String) As Doc
            Dim hap As New HtmlAgilityPack.HtmlDocument()
            hap.LoadHtml(html)
            Return New Doc(engine, url, hap, charset)
        End Function

        Friend Shared Function ErrorPage(engine As Engine, url As String, message As String) As Doc
            Return Parse(engine, url, "<html><head><title>ページを表示できません</title></head><body><p>ページを表示できません: " &
                         TextOut.Escape(url) & "</p><p>" & TextOut.Escape(message) & "</p></body></html>", "utf-8")
        End Function

        Friend Function Wrap(n As HtmlNode) As Elem
            Dim e As Elem = Nothing
            If Not wrappers.TryGetValue(n, e) Then
                e = New Elem(Me, n)
                wrappers.Add(n, e)
            End If
            Return e
        End Function

        ''' <summary>Every element of the page, in document order.</summary>
        Friend Function AllElements() As List(Of Elem)
            If allCache Is Nothing Then
                allCache = Hap.DocumentNode.Descendants().Where(Function(n) n.NodeType = HtmlNodeType.Element).Select(Function(n) Wrap(n)).ToList()
            End If
            Return allCache
        End Function

        ''' <summary>The html element, or the page itself when it has none.</summary>
        Friend ReadOnly Property Root As Elem
            Get
                Dim html As HtmlNode = Hap.DocumentNode.ChildNodes.FirstOrDefault(Function(n) n.Name = "html")
                Return Wrap(If(html, Hap.DocumentNode))
            End Get
        End Property

        Friend ReadOnly Property BaseUrl As String
            Get
                Dim b As Elem = AllElements().FirstOrDefault(Function(e) e.Tag = "base" AndAlso Not String.IsNullOrEmpty(e.Attr("href")))
                If b Is Nothing Then Return docUrl
                Return Http.Resolve(docUrl, b.Attr("href").Trim())
            End Get
        End Property

        ''' <summary>The form whose start and end tags in the page's source enclose the position.</summary>
        Friend Function FormAround(position As Integer) As Elem
            If position < 0 Then Return Nothing
            For Each f As Elem In AllElements().Where(Function(e) e.Tag = "form")
                Dim start As Integer = f.Node.StreamPosition
                If start < 0 OrElse start > position Then Continue For
                Dim finish As Integer = Hap.Text.IndexOf("</form", start, StringComparison.OrdinalIgnoreCase)
                If finish < 0 Then finish = Hap.Text.Length
                If position < finish Then Return f
            Next
            Return Nothing
        End Function

        Friend Sub Changed()
            Browser.DocChanged(Me)
        End Sub

        Friend Sub DomChanged()
            allCache = Nothing
            Changed()
        End Sub

        ' ---- what InvokeMember does ----

        ''' <summary>A click: a submit button submits its form, a link is followed, a check box toggles.</summary>
        Friend Sub ClickOn(target As Elem)
            If target.IsSubmitControl Then
                Dim f As Elem = target.Form()
                If f IsNot Nothing Then Submit(f, target)
            ElseIf target.IsCheckable Then
                target.SetChecked(If(target.InputType = "radio", True, Not target.IsChecked))
            ElseIf (target.Tag = "a" OrElse target.Tag = "area") AndAlso Not String.IsNullOrEmpty(target.Attr("href")) Then
                Dim href As String = target.GetAttribute("href")
                ' A javascript: link does nothing here, since no script runs; a browser would run
                ' its code.
                If Not href.StartsWith("javascript:", StringComparison.OrdinalIgnoreCase) Then
                    Browser.StartLoad(New PageRequest(href, "GET", Nothing, Nothing, docUrl))
                End If
            End If
        End Sub

        ''' <summary>Sends the form's successful controls, as a browser does, as a new load.</summary>
        Friend Sub Submit(form As Elem, submitter As Elem)
            Dim fields As New List(Of KeyValuePair(Of String, String))
            For Each e As Elem In AllElements().Where(Function(x) x.IsField AndAlso x.Form() Is form)
                Dim name As String = e.Attr("name")
                If e.Node.Attributes.Contains("disabled") Then Continue For
                If String.IsNullOrEmpty(name) Then Continue For
                Select Case e.Tag
                    Case "input"
                        Select Case e.InputType
                            Case "checkbox", "radio"
                                If e.IsChecked Then fields.Add(New KeyValuePair(Of String, String)(name, e.GetValue()))
                            Case "submit"
                                If e Is submitter Then fields.Add(New KeyValuePair(Of String, String)(name, e.GetValue()))
                            Case "image"
                                If e Is submitter Then
                                    fields.Add(New KeyValuePair(Of String, String)(name & ".x", "0"))
                                    fields.Add(New KeyValuePair(Of String, String)(name & ".y", "0"))
                                End If
                            Case "button", "reset"
                            Case "file"
                                ' A file field is sent with an empty value, and the multipart body
                                ' below carries no file name or content for it; a browser sends
                                ' the chosen file's name and content.
                                fields.Add(New KeyValuePair(Of String, String)(name, ""))
                            Case Else
                                fields.Add(New KeyValuePair(Of String, String)(name, e.GetValue()))
                        End Select
                    Case "button"
                        If e Is submitter Then fields.Add(New KeyValuePair(Of String, String)(name, If(e.Attr("value"), "")))
                    Case "select"
                        For Each o As Elem In e.SelectedOptions()
                            fields.Add(New KeyValuePair(Of String, String)(name, o.GetValue()))
                        Next
                    Case "textarea"
                        Dim v As String = e.GetValue().Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, vbCrLf)
                        fields.Add(New KeyValuePair(Of String, String)(name, v))
                End Select
            Next

            Dim action As String = form.Attr("action")
            action = If(String.IsNullOrEmpty(action), docUrl, Http.Resolve(BaseUrl, action.Trim()))
            Dim method As String = If(form.Attr("method"), "get").Trim().ToUpperInvariant()
            Dim enctype As String = If(form.Attr("enctype"), "").Trim().ToLowerInvariant()

            If method = "POST" Then
                If enctype = "multipart/form-data" Then
                    Dim boundary As String = "----monowebkit" & Guid.NewGuid().ToString("N")
                    Dim sb As New StringBuilder()
                    For Each kv As KeyValuePair(Of String, String) In fields
                        sb.Append("--").Append(boundary).Append(vbCrLf)
                        sb.Append("Content-Disposition: form-data; name=""").Append(kv.Key).Append("""").Append(vbCrLf).Append(vbCrLf)
                        sb.Append(kv.Value).Append(vbCrLf)
                    Next
                    sb.Append("--").Append(boundary).Append("--").Append(vbCrLf)
                    Browser.StartLoad(New PageRequest(action, "POST", Encoding.UTF8.GetBytes(sb.ToString()),
                                                     "multipart/form-data; boundary=" & boundary, docUrl))
                Else
                    Browser.StartLoad(New PageRequest(action, "POST", Encoding.UTF8.GetBytes(UrlEncoded(fields)),
                                                     "application/x-www-form-urlencoded", docUrl))
                End If
            Else
                Dim target As String = New Uri(action).GetLeftPart(UriPartial.Path) & "?" & UrlEncoded(fields)
                Browser.StartLoad(New PageRequest(target, "GET", Nothing, Nothing, docUrl))
            End If
        End Sub

        Private Shared Function UrlEncoded(fields As List(Of KeyValuePair(Of String, String))) As String
            Return String.Join("&", fields.Select(Function(kv) Escape(kv.Key) & "=" & Escape(kv.Value)))
        End Function

        Private Shared Function Escape(s As String) As String
            Dim sb As New StringBuilder()
            For Each b As Byte In Encoding.UTF8.GetBytes(If(s, ""))
                Dim c As Char = ChrW(b)
                If (c >= "0"c AndAlso c <= "9"c) OrElse (c >= "A"c AndAlso c <= "Z"c) OrElse (c >= "a"c AndAlso c <= "z"c) OrElse
                   c = "*"c OrElse c = "-"c OrElse c = "."c OrElse c = "_"c Then
                    sb.Append(c)
                ElseIf c = " "c Then
                    sb.Append("+"c)
                Else
                    sb.Append("%"c).Append(b.ToString("X2"))
                End If
            Next
            Return sb.ToString()
        End Function

        ' ---- IDocument ----

        Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript
            Alive()
            Dim target As Elem = LastAsker
            LastAsker = Nothing
            ' Only a script of the exact form eval('name(args)') is understood, and its arguments
            ' are ignored. It acts on LastAsker, which is read and cleared first so that a later
            ' call cannot reuse the element. A browser would run any script and return its result;
            ' here Nothing is always returned, and any other script is only logged.
            Dim m As Match = Regex.Match(If(script, ""), "^\s*eval\s*\(\s*'([A-Za-z_$][\w$]*)\((.*)\)'\s*\)\s*;?\s*$", RegexOptions.Singleline)
            If Not m.Success OrElse target Is Nothing Then
                Console.Error.WriteLine("mono-webkit: no scripts in this engine: " & script)
                Return Nothing
            End If
            Browser.Trace("InvokeMember " & m.Groups(1).Value & " on " & target.TagName & " " & target.Attr("name"))
            Select Case m.Groups(1).Value.ToLowerInvariant()
                Case "submit"
                    If target.Tag = "form" Then
                        Submit(target, Nothing)
                    Else
                        Console.Error.WriteLine("mono-webkit: submit on a " & target.Tag & " element does nothing")
                    End If
                Case "click"
                    ClickOn(target)
                ' Focus and blur are accepted and do nothing; a browser would move the focus and
                ' fire the element's handlers.
                Case "focus", "blur"
                Case Else
                    Console.Error.WriteLine("mono-webkit: no such member in this engine: " & m.Groups(1).Value)
            End Select
            Return Nothing
        End Function

        Public Overrides ReadOnly Property NodeKind As Mono.WebBrowser.DOM.NodeType
            Get
                Return Mono.WebBrowser.DOM.NodeType.Document
            End Get
        End Property

        Public ReadOnly Property Url As String Implements IDocument.Url
            Get
                Alive()
                Return docUrl
            End Get
        End Property

        Friend ReadOnly Property Address As String
            Get
                Return docUrl
            End Get
        End Property

        Friend ReadOnly Property TitleText As String
            Get
                Dim t As Elem = AllElements().FirstOrDefault(Function(e) e.Tag = "title")
                If t Is Nothing Then Return ""
                Return TextOut.Collapse(HtmlEntity.DeEntitize(t.Node.InnerText)).Trim()
            End Get
        End Property

        Friend ReadOnly Property BodyElem As Elem
            Get
                Return If(AllElements().FirstOrDefault(Function(e) e.Tag = "body"), Root)
            End Get
        End Property

        Public Property Title As String Implements IDocument.Title
            Get
                Alive()
                Return TitleText
            End Get
            Set(value As String)
                ' Setting the title throws here; a browser document would change it.
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property Body As IElement Implements IDocument.Body
            Get
                Alive()
                Return BodyElem
            End Get
        End Property

        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
            Get
                Alive()
                Return Root
            End Get
        End Property

        Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
            Get
                Alive()
                Return New ElemList(AllElements().Where(Function(e) e.Tag = "form"))
            End Get
        End Property

        Public ReadOnly Property Links As IElementCollection Implements IDocument.Links
            Get
                Return New ElemList(AllElements().Where(Function(e) (e.Tag = "a" OrElse e.Tag = "area") AndAlso e.HasAttribute("href")))
            End Get
        End Property

        Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors
            Get
                Return New ElemList(AllElements().Where(Function(e) e.Tag = "a" AndAlso e.HasAttribute("name")))
            End Get
        End Property

        Public ReadOnly Property Images As IElementCollection Implements IDocument.Images
            Get
                Return New ElemList(AllElements().Where(Function(e) e.Tag = "img"))
            End Get
        End Property

        Public Function GetElementById(id As String) As IElement Implements IDocument.GetElementById
            Alive()
            ' Like the browser on Windows, an element named so is found when none has that id.
            If String.IsNullOrEmpty(id) Then Return Nothing
            Return If(AllElements().FirstOrDefault(Function(e) e.Attr("id") = id),
                      AllElements().FirstOrDefault(Function(e) e.Attr("name") = id))
        End Function

        Public Function GetElementsByTagName(name As String) As IElementCollection Implements IDocument.GetElementsByTagName
            Alive()
            Dim t As String = If(name, "").ToLowerInvariant()
            Return New ElemList(AllElements().Where(Function(e) t = "*" OrElse e.Tag = t))
        End Function

        Public Property Cookie As String Implements IDocument.Cookie
            Get
                Return Http.Cookies.GetCookieHeader(New Uri(docUrl))
            End Get
            Set(value As String)
                ' Writing a cookie throws here; a browser document would store it.
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property Domain As String Implements IDocument.Domain
            Get
                Return New Uri(docUrl).Host
            End Get
        End Property

        Public Property Charset As String Implements IDocument.Charset
            Get
                Return charsetName
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Function DocHash() As Integer Implements IDocument.GetHashCode
            Return GetHashCode()
        End Function

        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped

        Public ReadOnly Property Active As IElement Implements IDocument.Active
            Get
                ' No focus is tracked, so reading the active element throws where a browser
                ' returns the focused element.
                Throw New NotSupportedException()
            End Get
        End Property

        Public Property ActiveLinkColor As String Implements IDocument.ActiveLinkColor
            Get
                Throw New NotSupportedException()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Property Background As String Implements IDocument.Background
            Get
                Throw New NotSupportedException()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property BackColor As String Implements IDocument.BackColor
            Get
                Throw New NotSupportedException()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Property ForeColor As String Implements IDocument.ForeColor
            Get
                Throw New NotSupportedException()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Property LinkColor As String Implements IDocument.LinkColor
            Get
                Throw New NotSupportedException()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Property VisitedLinkColor As String Implements IDocument.VisitedLinkColor
            Get
                Throw New NotSupportedException()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property Window As IWindow Implements IDocument.Window
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Function CreateAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute
            Throw New NotSupportedException()
        End Function

        Public Function CreateElement(tagName As String) As IElement Implements IDocument.CreateElement
            ' Creating an element throws here; a browser document returns a new element of that
            ' tag.
            Throw New NotSupportedException()
        End Function

        Public Function GetElement(x As Integer, y As Integer) As IElement Implements IDocument.GetElement
            ' There is no layout, so finding an element by point throws where a browser returns
            ' the element at that point.
            Throw New NotSupportedException()
        End Function

        Public Sub Write(text As String) Implements IDocument.Write
            ' Writing into the page throws here; a browser document would insert the text.
            Throw New NotSupportedException()
        End Sub

    End Class

End Namespace
