' Stand-in for the browser engine (not a real browser): the text of a page, for InnerText and
' for the plain view that shows a page as text with its form fields.
Namespace Mono.WebKit

    Friend Module TextOut

        Private ReadOnly Blocks As New HashSet(Of String) From {
            "address", "article", "aside", "blockquote", "caption", "center", "dd", "div", "dl", "dt",
            "fieldset", "figure", "footer", "form", "h1", "h2", "h3", "h4", "h5", "h6", "header", "hr",
            "li", "main", "nav", "ol", "option", "p", "pre", "section", "table", "tbody", "tfoot",
            "thead", "tr", "ul", "legend"}

        Private ReadOnly Hidden As New HashSet(Of String) From {
            "script", "style", "head", "title", "noscript", "template", "iframe", "object"}

        Friend Function Collapse(s As String) As String
            Return Regex.Replace(If(s, ""), "[ \t\r\n\f]+", " ")
        End Function

        Friend Function Escape(s As String) As String
            Return If(s, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;")
        End Function

        ''' <summary>The element's text, lines joined by CR LF; with fields shown when forView.</summary>
        Friend Function Extract(e As Elem, forView As Boolean) As String
            Dim sb As New StringBuilder()
            Walk(e.Node, e.OwnerDoc, sb, forView)
            Dim lines As New List(Of String)
            For Each line As String In sb.ToString().Split(ControlChars.Lf)
                ' Runs of spaces are squeezed, no-break spaces become plain spaces, and blank
                ' lines are dropped, even inside pre; a browser's innerText keeps no-break spaces,
                ' the spacing of pre text and the blank lines around paragraphs.
                Dim t As String = Regex.Replace(line, " {2,}", " ").Trim(" "c).Replace(ChrW(&HA0), " "c)
                If t <> "" Then lines.Add(t)
            Next
            Return String.Join(vbCrLf, lines)
        End Function

        Private Sub Walk(n As HtmlNode, d As Doc, sb As StringBuilder, forView As Boolean)
            For Each c As HtmlNode In n.ChildNodes
                Select Case c.NodeType
                    Case HtmlNodeType.Text
                        sb.Append(Collapse(HtmlEntity.DeEntitize(DirectCast(c, HtmlTextNode).Text)))
                    Case HtmlNodeType.Element
                        Element(c, d, sb, forView)
                End Select
            Next
        End Sub

        Private Sub Element(n As HtmlNode, d As Doc, sb As StringBuilder, forView As Boolean)
            Dim tag As String = n.Name
            If Hidden.Contains(tag) Then Return
            If tag = "br" Then
                sb.Append(ControlChars.Lf)
                Return
            End If
            ' Table cells only get a leading space here, where a browser's innerText puts a tab
            ' between the cells of a row.
            If tag = "td" OrElse tag = "th" Then sb.Append(" ")
            If forView AndAlso Field(d.Wrap(n), sb) Then Return
            Dim block As Boolean = Blocks.Contains(tag)
            If block Then sb.Append(ControlChars.Lf)
            If tag = "textarea" Then
                sb.Append(d.Wrap(n).GetValue())
            Else
                Walk(n, d, sb, forView)
            End If
            If block Then sb.Append(ControlChars.Lf)
        End Sub

        ''' <summary>A form field as the view shows it: "[name: value]", "(*) name=value", ...</summary>
        Private Function Field(e As Elem, sb As StringBuilder) As Boolean
            Dim name As String = If(e.Attr("name"), "")
            Select Case e.Tag
                Case "input"
                    Select Case e.InputType
                        Case "hidden"
                        Case "radio"
                            sb.Append(If(e.IsChecked, " (*) ", " ( ) ")).Append(name).Append("=").Append(e.GetValue()).Append(" ")
                        Case "checkbox"
                            sb.Append(If(e.IsChecked, " [x] ", " [ ] ")).Append(name).Append("=").Append(e.GetValue()).Append(" ")
                        Case "submit", "image", "button", "reset"
                            sb.Append(" [ ").Append(If(e.Attr("value"), If(e.Attr("alt"), e.InputType))).Append(" ] ")
                        Case "password"
                            sb.Append(" [").Append(name).Append(": ").Append(New String("*"c, e.GetValue().Length)).Append("] ")
                        Case Else
                            sb.Append(" [").Append(name).Append(": ").Append(e.GetValue()).Append("] ")
                    End Select
                    Return True
                Case "select"
                    Dim shown As String = String.Join(", ", e.SelectedOptions().Select(Function(o) Collapse(HtmlEntity.DeEntitize(o.Node.InnerText)).Trim()))
                    sb.Append(" [").Append(name).Append(": ").Append(shown).Append(" ▼] ")
                    Return True
                Case "textarea"
                    sb.Append(ControlChars.Lf).Append("[").Append(name).Append(": ").Append(e.GetValue().Replace(vbCr, "")).Append("]").Append(ControlChars.Lf)
                    Return True
                Case "button"
                    sb.Append(" [ ").Append(Collapse(HtmlEntity.DeEntitize(e.Node.InnerText)).Trim()).Append(" ] ")
                    Return True
            End Select
            Return False
        End Function

    End Module

End Namespace
