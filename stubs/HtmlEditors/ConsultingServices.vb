' Stand-in for Microsoft.ConsultingServices.HtmlEditor (a sample HTML editor control, not served here): the
' editor control with the members its callers use.
Namespace Microsoft.ConsultingServices.HtmlEditor

    Public Class HtmlEditorControl
        Inherits HtmlEditorBase

        Public Property InnerHtml As String
            Get
                Return BodyHtml
            End Get
            Set(ByVal value As String)
                BodyHtml = value
            End Set
        End Property

        Public Property InnerText As String
            Get
                Return BodyText
            End Get
            Set(ByVal value As String)
                BodyText = value
            End Set
        End Property

        Public Property ToolbarVisible As Boolean = True
        Public Property ToolbarDock As DockStyle = DockStyle.Top
        Public Property EditorBody As Object
        Public Property ToolBar As Object
        Public Property TcenSign As Boolean
        Public Shadows Property Validated As Boolean

        Public Property Html As String
            Get
                Return DocumentHtml
            End Get
            Set(ByVal value As String)
                DocumentHtml = value
            End Set
        End Property

        ''' <summary>The document, for a reader that walks its HTML.</summary>
        Public ReadOnly Property HtmlAdapter As System.IO.TextReader
            Get
                Return New System.IO.StringReader(DocumentHtml)
            End Get
        End Property

        ''' <summary>Selects the first occurrence of the text in the source; False when absent.</summary>
        Public Function FindFirst(ByVal text As String, Optional ByVal matchWhole As Boolean = False, Optional ByVal matchCase As Boolean = False) As Boolean
            Dim i As Integer = Source.Text.IndexOf(text, If(matchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then Return False
            Source.Select(i, text.Length)
            Return True
        End Function
    End Class

End Namespace
