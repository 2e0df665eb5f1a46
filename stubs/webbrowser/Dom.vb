' Stand-in for the browser engine (not a real browser): the page's DOM as Mono's HtmlDocument,
' HtmlElement and HtmlElementCollection see it, over a page parsed by HtmlAgilityPack.
'
' The parsed page is never rewritten for form fields: their values, checks and selections are
' kept beside it, so Body.InnerHtml stays the page's source (entities as they were written).
Namespace Mono.WebKit

    ''' <summary>What the document and its elements share as DOM nodes.</summary>
    Friend MustInherit Class NodeBase
        Implements INode

        Friend OwnerDoc As Doc
        Friend Node As HtmlNode

        Protected Sub Alive()
            OwnerDoc.Browser.CheckAlive()
        End Sub

        Public Overridable ReadOnly Property Owner As IDocument Implements INode.Owner
            Get
                Return OwnerDoc
            End Get
        End Property

        Public ReadOnly Property Parent As INode Implements INode.Parent
            Get
                Dim p As HtmlNode = Node.ParentNode
                If p Is Nothing OrElse p.NodeType <> HtmlNodeType.Element Then Return Nothing
                Return OwnerDoc.Wrap(p)
            End Get
        End Property

        Public ReadOnly Property LocalName As String Implements INode.LocalName
            Get
                Return Node.Name
            End Get
        End Property

        Public MustOverride ReadOnly Property NodeKind As Mono.WebBrowser.DOM.NodeType Implements INode.Type

        Public Overrides Function Equals(obj As Object) As Boolean Implements INode.Equals
            Return Object.ReferenceEquals(Me, obj)
        End Function

        Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode
            Return Runtime.CompilerServices.RuntimeHelpers.GetHashCode(Me)
        End Function

        Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
            Get
                ' The attribute collection throws here, where a DOM node lists its attributes.
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
            Get
                ' Child lists throw here, as do FirstChild, LastChild, Next and Previous below.
                ' The tree therefore cannot be walked through this node as a browser's DOM allows.
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property FirstChild As INode Implements INode.FirstChild
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property LastChild As INode Implements INode.LastChild
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property [Next] As INode Implements INode.Next
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property Previous As INode Implements INode.Previous
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Property Value As String Implements INode.Value
            Get
                ' Reading or writing the node's value throws here, where a DOM node allows both.
                Throw New NotSupportedException()
            End Get
            Set(v As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Function InsertBefore(newChild As INode, refChild As INode) As INode Implements INode.InsertBefore
            ' Changing the tree throws here and in the three methods after it, where a DOM node
            ' inserts, replaces, removes or appends the child.
            Throw New NotSupportedException()
        End Function

        Public Function ReplaceChild(newChild As INode, oldChild As INode) As INode Implements INode.ReplaceChild
            Throw New NotSupportedException()
        End Function

        Public Function RemoveChild(child As INode) As INode Implements INode.RemoveChild
            Throw New NotSupportedException()
        End Function

        Public Function AppendChild(child As INode) As INode Implements INode.AppendChild
            Throw New NotSupportedException()
        End Function

        Public Sub FireEvent(eventName As String) Implements INode.FireEvent
            ' Firing an event throws here; a browser would dispatch it to the node.
            Throw New NotSupportedException()
        End Sub

        Public Sub AttachEventHandler(eventName As String, handler As EventHandler) Implements INode.AttachEventHandler
            ' Attaching a handler throws here, where a browser would register it.
            Throw New NotSupportedException()
        End Sub

        Public Sub DetachEventHandler(eventName As String, handler As EventHandler) Implements INode.DetachEventHandler
            Throw New NotSupportedException()
        End Sub

        Public Sub AttachEventHandler(eventName As String, handler As [Delegate]) Implements INode.AttachEventHandler
            Throw New NotSupportedException()
        End Sub

        Public Sub DetachEventHandler(eventName As String, handler As [Delegate]) Implements INode.DetachEventHandler
            Throw New NotSupportedException()
        End Sub

        ' Handlers may be added; no script runs, so they are never called.
        Public Event Click As NodeEventHandler Implements INode.Click
        Public Event DoubleClick As NodeEventHandler Implements INode.DoubleClick
        Public Event KeyDown As NodeEventHandler Implements INode.KeyDown
        Public Event KeyPress As NodeEventHandler Implements INode.KeyPress
        Public Event KeyUp As NodeEventHandler Implements INode.KeyUp
        Public Event MouseDown As NodeEventHandler Implements INode.MouseDown
        Public Event MouseEnter As NodeEventHandler Implements INode.MouseEnter
        Public Event MouseLeave As NodeEventHandler Implements INode.MouseLeave
        Public Event MouseMove As NodeEventHandler Implements INode.MouseMove
        Public Event MouseOver As NodeEventHandler Implements INode.MouseOver
        Public Event MouseUp As NodeEventHandler Implements INode.MouseUp
        Public Event OnFocus As NodeEventHandler Implements INode.OnFocus
        Public Event OnBlur As NodeEventHandler Implements INode.OnBlur
    End Class

    ''' <summary>A list of elements in document order, as Mono's HtmlElementCollection reads it.</summary>
    Friend Class ElemList
        Implements IElementCollection

        Private ReadOnly items As List(Of Elem)

        Friend Sub New(items As IEnumerable(Of Elem))
            Me.items = New List(Of Elem)(items)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function

        Public ReadOnly Property Count As Integer Implements ICollection.Count
            Get
                Return items.Count
            End Get
        End Property

        Private Function At(index As Integer) As Elem
            If index < 0 OrElse index >= items.Count Then Return Nothing
            Return items(index)
        End Function

        Public Property ElementAt(index As Integer) As IElement Implements IElementCollection.Item
            Get
                Return At(index)
            End Get
            Set(value As IElement)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property NodeAt(index As Integer) As INode Implements INodeList.Item
            Get
                Return At(index)
            End Get
            Set(value As INode)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property ObjectAt(index As Integer) As Object Implements IList.Item
            Get
                Return At(index)
            End Get
            Set(value As Object)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Function ListHash() As Integer Implements IElementCollection.GetHashCode, INodeList.GetHashCode
            Return Runtime.CompilerServices.RuntimeHelpers.GetHashCode(Me)
        End Function

        Public Function Add(value As Object) As Integer Implements IList.Add
            Throw New NotSupportedException()
        End Function

        Public Sub Clear() Implements IList.Clear
            Throw New NotSupportedException()
        End Sub

        Public Function Contains(value As Object) As Boolean Implements IList.Contains
            ' Searching the list throws here, where a list normally finds its members.
            Throw New NotSupportedException()
        End Function

        Public Function IndexOf(value As Object) As Integer Implements IList.IndexOf
            Throw New NotSupportedException()
        End Function

        Public Sub Insert(index As Integer, value As Object) Implements IList.Insert
            Throw New NotSupportedException()
        End Sub

        Public Sub Remove(value As Object) Implements IList.Remove
            Throw New NotSupportedException()
        End Sub

        Public Sub RemoveAt(index As Integer) Implements IList.RemoveAt
            Throw New NotSupportedException()
        End Sub

        Public ReadOnly Property IsFixedSize As Boolean Implements IList.IsFixedSize
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property IsReadOnly As Boolean Implements IList.IsReadOnly
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
            Throw New NotSupportedException()
        End Sub

        Public ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
            Get
                Throw New NotSupportedException()
            End Get
        End Property
    End Class

End Namespace
