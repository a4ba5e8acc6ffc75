Imports System.IO
Imports System.Text
Imports System.Xml

Namespace WebControlCS
    ''' <summary>Reads an HTML document node by node, as an XML reader over its well-formed (XHTML) form.</summary>
    Public Class HtmlReader
        Friend ReadOnly Inner As XmlReader

        Public Sub New(ByVal html As TextReader)
            Dim doc As New HtmlAgilityPack.HtmlDocument With {.OptionOutputAsXml = True, .OptionFixNestedTags = True}
            doc.Load(html)
            Dim xhtml As New StringWriter()
            doc.Save(xhtml)
            Inner = XmlReader.Create(New StringReader(xhtml.ToString()),
                                     New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore, .ConformanceLevel = ConformanceLevel.Fragment})
        End Sub

        Public Function Read() As Boolean
            Return Inner.Read()
        End Function

        Public ReadOnly Property EOF As Boolean
            Get
                Return Inner.EOF
            End Get
        End Property
    End Class

    ''' <summary>Writes the nodes of an HtmlReader as XHTML into a StringBuilder. With FilterOutput,
    ''' script and style elements are left out.</summary>
    Public Class HtmlWriter
        Private ReadOnly m_Writer As XmlWriter
        Public Property FilterOutput As Boolean

        Public Sub New(ByVal output As StringBuilder)
            m_Writer = XmlWriter.Create(output, New XmlWriterSettings With {.OmitXmlDeclaration = True, .ConformanceLevel = ConformanceLevel.Fragment})
        End Sub

        ''' <summary>Writes the reader's current node with all it holds and moves the reader past it.</summary>
        Public Sub WriteNode(ByVal reader As HtmlReader, ByVal defattr As Boolean)
            Dim r As XmlReader = reader.Inner
            If r.NodeType = XmlNodeType.XmlDeclaration OrElse r.NodeType = XmlNodeType.DocumentType OrElse
               (FilterOutput AndAlso r.NodeType = XmlNodeType.Element AndAlso (r.LocalName.ToLower() = "script" OrElse r.LocalName.ToLower() = "style")) Then
                r.Skip()
            Else
                m_Writer.WriteNode(r, defattr)
            End If
            m_Writer.Flush()
        End Sub
    End Class

    Public Class cls_Error
        ''' <summary>The error's message with where it happened, for the error list.</summary>
        Public Shared Function func_Err_process(ByVal ex As Exception) As String
            Dim where As String = If(ex.TargetSite IsNot Nothing, ex.TargetSite.DeclaringType?.Name & "." & ex.TargetSite.Name, ex.Source)
            Return ex.Message & " (" & where & ")"
        End Function

        ''' <summary>A key no other call gives: the time to the millisecond and the attempt number.</summary>
        Public Shared Function GetUniqueKey(ByVal attempt As Integer) As String
            Return Date.Now.ToString("yyyyMMddHHmmssfff") & "_" & attempt.ToString()
        End Function
    End Class

    Public Class cls_ClipBoard
        Public Shared Sub CopyToClipboard(ByVal data As Object)
            Clipboard.SetDataObject(data, True)
        End Sub
    End Class

    Public Class clsOSVersion
        Public Shared Function Is64BitOS() As Boolean
            Return Environment.Is64BitOperatingSystem
        End Function
    End Class
End Namespace
