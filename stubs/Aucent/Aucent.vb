' Stand-in for the Aucent XBRL SDK types the callers name (Aucent.MAX.AXE; not served here): a context scenario
' (one dimension member: its type and name), the instance-test type and a taxonomy reader. Only the members the callers use.
Namespace Aucent.MAX.AXE.Common.Data
    Public Class Scenario
        Public Property ValueType As String = ""
        Public Property ValueName As String = ""
        Public Property Dimension As String = ""
        Public Sub New()
        End Sub
        Public Sub New(ByVal valueType As String, ByVal valueName As String)
            Me.ValueType = valueType
            Me.ValueName = valueName
        End Sub
    End Class
End Namespace

Namespace Aucent.MAX.AXE.XBRLParser.TestInstance
    ''' <summary>An instance-document validation run (the callers only keep one).</summary>
    Public Class TestInstance
    End Class
End Namespace

' The taxonomy reader the taxonomy loader (004's Form1) uses: it reads a schema file and lists its elements as nodes.
Namespace Aucent.MAX.AXE.XBRLParser
    ''' <summary>A node of a taxonomy tree: its label and child nodes.</summary>
    Public Class Node
        Public Property Text As String = ""
        Public Property Id As String = ""
        Public Property Period As String = ""
        Public Property Description As String = ""
        Public Property Children As New ArrayList
    End Class

    ''' <summary>A node that stands for an element of the schema.</summary>
    Public Class ElementNode
        Inherits Node
    End Class

    Public Class Taxonomy
        Private schema As Xml.XmlDocument
        Public Property Nodes As New ArrayList

        ''' <summary>Reads the schema file; count is the number of elements it declares.</summary>
        Public Function Load(ByVal path As String, ByRef count As Integer) As Boolean
            schema = New Xml.XmlDocument()
            schema.Load(path)
            count = Elements().Count
            Return True
        End Function

        ''' <summary>Makes one element node for each element the schema declares.</summary>
        Public Function Parse(ByRef count As Integer) As Boolean
            Nodes.Clear()
            For Each el As Xml.XmlElement In Elements()
                Nodes.Add(New ElementNode With {.Text = el.GetAttribute("name"), .Id = el.GetAttribute("id"),
                          .Period = el.GetAttribute("periodType", "http://www.xbrl.org/2003/instance"),
                          .Description = If(el.SelectSingleNode("*[local-name()='annotation']/*[local-name()='documentation']")?.InnerText, "")})
            Next
            count = Nodes.Count
            Return count > 0
        End Function

        ''' <summary>The element names.</summary>
        Public Function GetList(ByVal unused As Boolean) As ArrayList
            Return New ArrayList(Nodes.Cast(Of Node)().Select(Function(n) n.Text).ToList())
        End Function

        Private Function Elements() As List(Of Xml.XmlElement)
            If schema Is Nothing OrElse schema.DocumentElement Is Nothing Then Return New List(Of Xml.XmlElement)
            Return schema.DocumentElement.ChildNodes.OfType(Of Xml.XmlElement)().Where(Function(e) e.LocalName = "element").ToList()
        End Function
    End Class
End Namespace
