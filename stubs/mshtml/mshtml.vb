' Stand-in for the MSHTML COM interop types the callers name (mshtml; not available here): elements of a
' System.Windows.Forms.HtmlDocument seen through the MSHTML names, with the members the callers read and call.
Namespace mshtml

    Public Class HTMLDocument
        Private ReadOnly _doc As System.Windows.Forms.HtmlDocument
        Public Sub New(ByVal doc As System.Windows.Forms.HtmlDocument)
            _doc = doc
        End Sub
        Public ReadOnly Property selection As HTMLSelection
            Get
                Return New HTMLSelection(_doc)
            End Get
        End Property
        Public Function getElementById(ByVal id As String) As Object
            Return Wrap(_doc.GetElementById(id))
        End Function
        Public Function getElementsByName(ByVal name As String) As HTMLElementCollection
            Return New HTMLElementCollection(_doc.All.GetElementsByName(name).Cast(Of HtmlElement)())
        End Function
        Friend Shared Function Wrap(ByVal e As HtmlElement) As Object
            If e Is Nothing Then Return Nothing
            Select Case e.TagName.ToUpperInvariant()
                Case "INPUT" : Return New HTMLInputElement(e)
                Case "A" : Return New HTMLAnchorElement(e)
                Case "BUTTON" : Return New HTMLButtonElement(e)
                Case "TABLE" : Return New HTMLTable(e)
                Case "TR" : Return New HTMLTableRow(e)
                Case "TD", "TH" : Return New HTMLTableCell(e)
            End Select
            ' Other tags, such as SELECT or TEXTAREA, get only the base members here and so have
            ' no value property, unlike MSHTML, whose elements for those tags expose value.
            Return New HTMLElementBase(e)
        End Function
    End Class

    Public Class HTMLElementCollection
        Implements IEnumerable
        Private ReadOnly _items As List(Of Object)
        Friend Sub New(ByVal items As IEnumerable(Of HtmlElement))
            _items = items.Select(Function(e) HTMLDocument.Wrap(e)).ToList()
        End Sub
        Public ReadOnly Property length As Integer
            Get
                Return _items.Count
            End Get
        End Property
        Public Function item(Optional ByVal name As Object = Nothing, Optional ByVal index As Object = Nothing) As Object
            ' A name argument is converted to a number and used as an index, unlike MSHTML's item,
            ' which matches a string name against element names and ids.
            Dim i As Integer = CInt(If(index, If(name, 0)))
            Return If(i < _items.Count, _items(i), Nothing)
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class HTMLSelection
        Private ReadOnly _doc As System.Windows.Forms.HtmlDocument
        Friend Sub New(ByVal doc As System.Windows.Forms.HtmlDocument)
            _doc = doc
        End Sub
        ''' <summary>The whole body as the range (no caret selection is tracked here).</summary>
        Public Function createRange() As IHTMLTxtRange
            Return New IHTMLTxtRange(If(_doc.Body Is Nothing, "", _doc.Body.InnerHtml))
        End Function
    End Class

    Public Class IHTMLTxtRange
        Public Sub New(ByVal html As String)
            htmlText = html
        End Sub
        Public ReadOnly Property htmlText As String
    End Class

    Public Class HTMLElementBase
        Protected ReadOnly Element As HtmlElement
        Friend Sub New(ByVal e As HtmlElement)
            Element = e
        End Sub
        Public Property innerText As String
            Get
                Return Element.InnerText
            End Get
            Set(ByVal v As String)
                Element.InnerText = v
            End Set
        End Property
        Public Property innerHTML As String
            Get
                Return Element.InnerHtml
            End Get
            Set(ByVal v As String)
                Element.InnerHtml = v
            End Set
        End Property
        Public Sub click()
            Element.InvokeMember("click")
        End Sub
    End Class

    Public Class HTMLInputElement
        Inherits HTMLElementBase
        Friend Sub New(ByVal e As HtmlElement)
            MyBase.New(e)
        End Sub
        Public Property value As String
            Get
                Return Element.GetAttribute("value")
            End Get
            Set(ByVal v As String)
                Element.SetAttribute("value", v)
            End Set
        End Property
    End Class

    Public Class HTMLAnchorElement
        Inherits HTMLElementBase
        Friend Sub New(ByVal e As HtmlElement)
            MyBase.New(e)
        End Sub
    End Class

    Public Class HTMLButtonElement
        Inherits HTMLElementBase
        Friend Sub New(ByVal e As HtmlElement)
            MyBase.New(e)
        End Sub
    End Class

    Public Class HTMLTable
        Inherits HTMLElementBase
        Friend Sub New(ByVal e As HtmlElement)
            MyBase.New(e)
        End Sub
        Public ReadOnly Property rows As HTMLElementCollection
            Get
                ' Every TR below the element is collected, so rows of nested tables are included
                ' here, unlike MSHTML, whose rows gives only the table's own rows.
                Return New HTMLElementCollection(Element.GetElementsByTagName("TR").Cast(Of HtmlElement)())
            End Get
        End Property
    End Class

    Public Class HTMLTableRow
        Inherits HTMLElementBase
        Friend Sub New(ByVal e As HtmlElement)
            MyBase.New(e)
        End Sub
        Public ReadOnly Property cells As HTMLElementCollection
            Get
                Return New HTMLElementCollection(Element.Children.Cast(Of HtmlElement)().Where(Function(c) c.TagName.ToUpperInvariant() = "TD" OrElse c.TagName.ToUpperInvariant() = "TH"))
            End Get
        End Property
    End Class

    Public Class HTMLTableCell
        Inherits HTMLElementBase
        Friend Sub New(ByVal e As HtmlElement)
            MyBase.New(e)
        End Sub
    End Class

End Namespace
