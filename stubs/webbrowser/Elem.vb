' Stand-in for the browser engine (not a real browser): one element of a page, with the state
' of a form field (its value, check or selection) kept beside the parsed page.
Namespace Mono.WebKit

    Friend Class Elem
        Inherits NodeBase
        Implements IElement

        ' Nothing while the field still has the value written in the page.
        Private valueState As String
        ' 0: as written in the page; 1: on; 2: off. For checks and selected options.
        Private checkedState As Integer
        Private selectedState As Integer

        Friend Sub New(d As Doc, n As HtmlNode)
            OwnerDoc = d
            Node = n
        End Sub

        Friend ReadOnly Property Tag As String
            Get
                Return Node.Name
            End Get
        End Property

        ''' <summary>An attribute's value with its entities decoded, or Nothing.</summary>
        Friend Function Attr(name As String) As String
            Dim a As HtmlAttribute = Node.Attributes(name)
            If a Is Nothing Then Return Nothing
            Return HtmlEntity.DeEntitize(a.Value)
        End Function

        ''' <summary>The type of an input ("text" when not given) or of a button ("submit").</summary>
        Friend ReadOnly Property InputType As String
            Get
                Dim t As String = Attr("type")
                If String.IsNullOrEmpty(t) Then Return If(Tag = "button", "submit", "text")
                Return t.Trim().ToLowerInvariant()
            End Get
        End Property

        Friend ReadOnly Property IsSubmitControl As Boolean
            Get
                Return (Tag = "input" AndAlso (InputType = "submit" OrElse InputType = "image")) OrElse
                       (Tag = "button" AndAlso InputType = "submit")
            End Get
        End Property

        Friend ReadOnly Property IsCheckable As Boolean
            Get
                Return Tag = "input" AndAlso (InputType = "checkbox" OrElse InputType = "radio")
            End Get
        End Property

        ''' <summary>The form the field belongs to: the form it stands in or, as in a browser, when the
        ''' page closed the form early (a form opened in a table cell), the form whose start tag comes
        ''' before the field in the page and whose end tag comes after it.</summary>
        Friend Function Form() As Elem
            Dim p As HtmlNode = Node.ParentNode
            While p IsNot Nothing
                If p.Name = "form" Then Return OwnerDoc.Wrap(p)
                p = p.ParentNode
            End While
            Return OwnerDoc.FormAround(Node.StreamPosition)
        End Function

        Friend ReadOnly Property IsField As Boolean
            Get
                Return Tag = "input" OrElse Tag = "select" OrElse Tag = "textarea" OrElse Tag = "button"
            End Get
        End Property

        Friend Function Descendants() As IEnumerable(Of Elem)
            Return Node.Descendants().Where(Function(n) n.NodeType = HtmlNodeType.Element).Select(Function(n) OwnerDoc.Wrap(n))
        End Function

        ' ---- form field state ----

        Friend Function GetValue() As String
            Select Case Tag
                Case "textarea"
                    If valueState IsNot Nothing Then Return valueState
                    Dim t As String = HtmlEntity.DeEntitize(Node.InnerHtml)
                    If t.StartsWith(vbCrLf) Then
                        t = t.Substring(2)
                    ElseIf t.StartsWith(vbLf) Then
                        t = t.Substring(1)
                    End If
                    Return t
                Case "select"
                    Dim sel As List(Of Elem) = SelectedOptions()
                    Return If(sel.Count = 0, "", sel(0).GetValue())
                Case "option"
                    Dim v As String = Attr("value")
                    Return If(v, TextOut.Collapse(HtmlEntity.DeEntitize(Node.InnerText)))
                Case Else
                    If valueState IsNot Nothing Then Return valueState
                    Dim v As String = Attr("value")
                    If v Is Nothing Then Return If(IsCheckable, "on", "")
                    Return v
            End Select
        End Function

        Friend Sub SetValue(v As String)
            valueState = If(v, "")
            OwnerDoc.Changed()
        End Sub

        Friend ReadOnly Property IsChecked As Boolean
            Get
                If checkedState = 0 Then Return Node.Attributes.Contains("checked")
                Return checkedState = 1
            End Get
        End Property

        Friend Sub SetChecked(b As Boolean)
            If b AndAlso InputType = "radio" Then
                For Each other As Elem In RadioGroup()
                    other.checkedState = 2
                Next
            End If
            checkedState = If(b, 1, 2)
            OwnerDoc.Changed()
        End Sub

        Private Function RadioGroup() As IEnumerable(Of Elem)
            Dim name As String = Attr("name")
            Dim f As Elem = Form()
            Return OwnerDoc.AllElements().Where(Function(e) e.Tag = "input" AndAlso e.InputType = "radio" AndAlso
                                                    e.Attr("name") = name AndAlso e.Form() Is f).ToList()
        End Function

        Friend Function Options() As List(Of Elem)
            Return Descendants().Where(Function(e) e.Tag = "option").ToList()
        End Function

        Private ReadOnly Property OptionMarked As Boolean
            Get
                If selectedState = 0 Then Return Node.Attributes.Contains("selected")
                Return selectedState = 1
            End Get
        End Property

        ''' <summary>The options a select has selected; a single select shows its first option when none is.</summary>
        Friend Function SelectedOptions() As List(Of Elem)
            Dim opts As List(Of Elem) = Options()
            Dim sel As List(Of Elem) = opts.Where(Function(o) o.OptionMarked).ToList()
            If Not Node.Attributes.Contains("multiple") Then
                If sel.Count > 1 Then sel = New List(Of Elem) From {sel(sel.Count - 1)}
                If sel.Count = 0 AndAlso opts.Count > 0 Then sel.Add(opts(0))
            End If
            Return sel
        End Function

        Friend Sub SetSelectedIndex(index As Integer)
            Dim opts As List(Of Elem) = Options()
            For i As Integer = 0 To opts.Count - 1
                opts(i).selectedState = If(i = index, 1, 2)
            Next
            OwnerDoc.Changed()
        End Sub

        Private Sub SetOptionSelected(b As Boolean)
            Dim p As HtmlNode = Node.ParentNode
            While p IsNot Nothing AndAlso p.Name <> "select"
                p = p.ParentNode
            End While
            If b AndAlso p IsNot Nothing AndAlso Not p.Attributes.Contains("multiple") Then
                For Each o As Elem In OwnerDoc.Wrap(p).Options()
                    o.selectedState = 2
                Next
            End If
            selectedState = If(b, 1, 2)
            OwnerDoc.Changed()
        End Sub

        Private Shared Function IsTrue(value As String) As Boolean
            If value Is Nothing Then Return False
            Dim v As String = value.Trim().ToLowerInvariant()
            Return Not (v = "" OrElse v = "false" OrElse v = "0")
        End Function

        ' ---- IElement ----

        Public Overrides ReadOnly Property Owner As IDocument
            Get
                ' Mono's HtmlElement.InvokeMember asks the element for its document and then calls
                ' the document's InvokeScript: the document remembers who asked.
                OwnerDoc.LastAsker = Me
                Return OwnerDoc
            End Get
        End Property

        Public Overrides ReadOnly Property NodeKind As Mono.WebBrowser.DOM.NodeType
            Get
                Return Mono.WebBrowser.DOM.NodeType.Element
            End Get
        End Property

        Public ReadOnly Property All As IElementCollection Implements IElement.All
            Get
                Alive()
                If Me Is OwnerDoc.Root Then Return New ElemList(OwnerDoc.AllElements())
                Return New ElemList(Descendants())
            End Get
        End Property

        Public ReadOnly Property Children As IElementCollection Implements IElement.Children
            Get
                Return New ElemList(Node.ChildNodes.Where(Function(n) n.NodeType = HtmlNodeType.Element).Select(Function(n) OwnerDoc.Wrap(n)))
            End Get
        End Property

        Public Function GetElementsByTagName(name As String) As IElementCollection Implements IElement.GetElementsByTagName
            Alive()
            Dim t As String = If(name, "").ToLowerInvariant()
            Return New ElemList(Descendants().Where(Function(e) t = "*" OrElse e.Tag = t))
        End Function

        ''' <summary>The element's text; Nothing when it has none. Set on a field, it is its value.</summary>
        Public Property InnerText As String Implements IElement.InnerText
            Get
                Alive()
                Dim t As String
                Select Case Tag
                    Case "input"
                        t = ""
                    Case "textarea"
                        t = GetValue()
                    Case Else
                        t = TextOut.Extract(Me, False)
                End Select
                Return If(t = "", Nothing, t)
            End Get
            Set(value As String)
                Alive()
                Select Case Tag
                    Case "input", "textarea"
                        SetValue(value)
                    Case Else
                        Node.RemoveAllChildren()
                        Node.AppendChild(OwnerDoc.Hap.CreateTextNode(TextOut.Escape(value)))
                        OwnerDoc.DomChanged()
                End Select
            End Set
        End Property

        Public Property InnerHTML As String Implements IElement.InnerHTML
            Get
                Alive()
                Return Node.InnerHtml
            End Get
            Set(value As String)
                ' Throws here, whereas a browser parses the given markup and puts it in place of
                ' the element's children.
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property OuterHTML As String Implements IElement.OuterHTML
            Get
                Return Node.OuterHtml
            End Get
            Set(value As String)
                ' Throws here, whereas a browser replaces the whole element with the parsed
                ' markup.
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property OuterText As String Implements IElement.OuterText
            Get
                ' Throws here, whereas a browser gives the element's text.
                Throw New NotSupportedException()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property TagName As String Implements IElement.TagName
            Get
                Return Node.Name.ToUpperInvariant()
            End Get
        End Property

        Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute
            Alive()
            Return Node.Attributes.Contains(If(name, "").ToLowerInvariant())
        End Function

        ''' <summary>An attribute as the browser on Windows gives it: "" when missing, links absolute,
        ''' and a field's value, check or selection as it is now.</summary>
        Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute
            Alive()
            Dim n As String = If(name, "").ToLowerInvariant()
            Select Case n
                Case "value"
                    If Tag = "input" OrElse Tag = "textarea" OrElse Tag = "select" OrElse Tag = "option" Then Return GetValue()
                Case "checked"
                    If Tag = "input" Then Return If(IsChecked, "True", "False")
                Case "selected"
                    If Tag = "option" Then Return If(OptionMarked, "True", "False")
                Case "selectedindex"
                    If Tag = "select" Then
                        Dim sel As List(Of Elem) = SelectedOptions()
                        Return CStr(If(sel.Count = 0, -1, Options().IndexOf(sel(0))))
                    End If
                Case "href", "src", "action"
                    Dim raw As String = Attr(n)
                    If Not String.IsNullOrEmpty(raw) Then Return Http.Resolve(OwnerDoc.BaseUrl, raw.Trim())
                Case "classname"
                    n = "class"
            End Select
            Return If(Attr(n), "")
        End Function

        Public Sub SetAttribute(name As String, value As String) Implements IElement.SetAttribute
            Alive()
            Dim n As String = If(name, "").ToLowerInvariant()
            Select Case n
                Case "selectedindex"
                    If Tag = "select" Then
                        SetSelectedIndex(CInt(Val(value)))
                        Return
                    End If
                Case "checked"
                    If IsCheckable Then
                        SetChecked(IsTrue(value))
                        Return
                    End If
                Case "selected"
                    If Tag = "option" Then
                        SetOptionSelected(IsTrue(value))
                        Return
                    End If
                Case "value"
                    If Tag = "input" OrElse Tag = "textarea" Then
                        SetValue(value)
                        Return
                    End If
            End Select
            Node.SetAttributeValue(n, TextOut.Escape(value))
            OwnerDoc.Changed()
        End Sub

        Public Property Disabled As Boolean Implements IElement.Disabled
            Get
                Return Node.Attributes.Contains("disabled")
            End Get
            Set(value As Boolean)
                ' Throws here, whereas a browser adds or removes the disabled attribute to match
                ' the value.
                Throw New NotSupportedException()
            End Set
        End Property

        ''' <summary>
        ''' Does nothing here, whereas a browser moves the keyboard focus to the element.
        ''' </summary>
        Public Sub Focus() Implements IElement.Focus
        End Sub

        ''' <summary>
        ''' Does nothing here, whereas a browser takes the keyboard focus away from the element.
        ''' </summary>
        Public Sub Blur() Implements IElement.Blur
        End Sub

        Public Function ElemHash() As Integer Implements IElement.GetHashCode
            Return GetHashCode()
        End Function

        ''' <summary>
        ''' The page is never laid out here, so this and every other size, scroll and offset member
        ''' down to OffsetParent throws, whereas a browser gives the element's measured pixels.
        ''' </summary>
        Public ReadOnly Property ClientWidth As Integer Implements IElement.ClientWidth
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property ClientHeight As Integer Implements IElement.ClientHeight
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property ScrollHeight As Integer Implements IElement.ScrollHeight
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property ScrollWidth As Integer Implements IElement.ScrollWidth
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Property ScrollLeft As Integer Implements IElement.ScrollLeft
            Get
                Throw New NotSupportedException()
            End Get
            Set(value As Integer)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property ScrollTop As Integer Implements IElement.ScrollTop
            Get
                Throw New NotSupportedException()
            End Get
            Set(value As Integer)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property OffsetHeight As Integer Implements IElement.OffsetHeight
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property OffsetWidth As Integer Implements IElement.OffsetWidth
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property OffsetLeft As Integer Implements IElement.OffsetLeft
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property OffsetTop As Integer Implements IElement.OffsetTop
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Property Style As String Implements IElement.Style
            Get
                ' Throws both ways here, whereas a browser gives and takes the element's inline
                ' style text.
                Throw New NotSupportedException()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property TabIndex As Integer Implements IElement.TabIndex
            Get
                ' Throws both ways here, whereas a browser gives and sets the element's place in
                ' the tab order.
                Throw New NotSupportedException()
            End Get
            Set(value As Integer)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property ContentStream As Stream Implements IElement.ContentStream
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Overloads Function AppendChild(child As IElement) As IElement Implements IElement.AppendChild
            ' Throws here, whereas a browser moves the given element under this one, as its last
            ' child, and returns it.
            Throw New NotSupportedException()
        End Function

        Public Sub ScrollIntoView(alignWithTop As Boolean) Implements IElement.ScrollIntoView
            ' Throws here, whereas a browser scrolls the page until the element is in view.
            Throw New NotSupportedException()
        End Sub

    End Class

End Namespace
