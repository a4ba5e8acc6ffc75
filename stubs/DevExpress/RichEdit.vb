' Stand-in for the DevExpress RichEdit control and document API (DevExpress.XtraRichEdit,
' DevExpress.XtraRichEdit.API.Native; commercial, not served here): a rich text box whose document keeps named
' bookmarks over its text and saves as RTF or text. Only the members the callers use.
Namespace DevExpress.XtraRichEdit

    Public Enum DocumentFormat
        Undefined = 0
        PlainText = 1
        Rtf = 2
        Html = 3
        OpenXml = 4
        Doc = 5
    End Enum

    Public Enum RichEditViewType
        Simple = 0
        Draft = 1
        PrintLayout = 2
    End Enum

    Public Enum RichEditRulerVisibility
        Auto = 0
        Visible = 1
        Hidden = 2
    End Enum

    Public Enum PrintPreviewFormKind
        [Default] = 0
        Bars = 1
        Ribbon = 2
    End Enum

    Public Class RichEditControlOptions
        Public ReadOnly Property VerticalRuler As New RulerOptions
        Public ReadOnly Property HorizontalRuler As New RulerOptions
        Public ReadOnly Property Printing As New PrintingOptions
    End Class

    Public Class RulerOptions
        Public Property Visibility As RichEditRulerVisibility
    End Class

    Public Class PrintingOptions
        Public Property PrintPreviewFormKind As PrintPreviewFormKind
    End Class

    Public Class LookAndFeelSettings
        Public Property SkinName As String = ""
    End Class

    Public Class RichEditControl
        Inherits UserControl

        Friend ReadOnly Box As New RichTextBox With {.Dock = DockStyle.Fill}
        Public ReadOnly Property Document As API.Native.Document
        ''' <summary>
        ''' In this stub, ActiveViewType, Options, LookAndFeel and EnableToolTips are only stored
        ''' and change nothing on screen. In DevExpress they switch the view, rulers, skin and
        ''' tooltips.
        ''' </summary>
        Public Property ActiveViewType As RichEditViewType = RichEditViewType.PrintLayout
        Public ReadOnly Property Options As New RichEditControlOptions
        Public ReadOnly Property LookAndFeel As New LookAndFeelSettings
        Public Property EnableToolTips As Boolean

        Public Property [ReadOnly] As Boolean
            Get
                Return Box.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                Box.ReadOnly = value
            End Set
        End Property

        Public Sub New()
            Document = New API.Native.Document(Me)
            Controls.Add(Box)
        End Sub

        Public Shadows Property Text As String
            Get
                Return Box.Text
            End Get
            Set(ByVal value As String)
                Box.Text = value
            End Set
        End Property

        Public Property RtfText As String
            Get
                Return Box.Rtf
            End Get
            Set(ByVal value As String)
                Box.Rtf = value
            End Set
        End Property

        ''' <summary>Loads RTF (by content) or plain text; the bookmarks are dropped.</summary>
        Public Function LoadDocument(ByVal path As String, Optional ByVal format As DocumentFormat = DocumentFormat.Undefined) As Boolean
            Dim content As String = IO.File.ReadAllText(path)
            ' The format argument is ignored here. A file that starts with the RTF header is read
            ' as RTF and any other file as plain text, whereas DevExpress also reads DOCX, DOC and
            ' HTML.
            If content.StartsWith("{\rtf") Then Box.Rtf = content Else Box.Text = content
            Document.Bookmarks.Clear()
            Return True
        End Function

        Public Sub Copy()
            Box.Copy()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraRichEdit.API.Native

    Public Class DocumentPosition
        Public ReadOnly Property ToInt As Integer
        Public Sub New(ByVal pos As Integer)
            ToInt = pos
        End Sub
    End Class

    Public Class DocumentRange
        Public ReadOnly Property Start As DocumentPosition
        Public ReadOnly Property [End] As DocumentPosition
        Public ReadOnly Property Length As Integer
        Public Sub New(ByVal start As Integer, ByVal length As Integer)
            Me.Start = New DocumentPosition(start)
            Me.End = New DocumentPosition(start + length)
            Me.Length = length
        End Sub
    End Class

    Public Class Bookmark
        Public ReadOnly Property Name As String
        Public Property Range As DocumentRange
        Friend Sub New(ByVal name As String, ByVal range As DocumentRange)
            Me.Name = name
            ' In this stub the range is a fixed pair of offsets and does not move when text before
            ' it is edited. DevExpress bookmarks follow the text they mark.
            Me.Range = range
        End Sub

        Public Shared Widening Operator CType(ByVal b As Bookmark) As DocumentRange
            Return b.Range
        End Operator
    End Class

    Public Class BookmarkCollection
        Implements IEnumerable(Of Bookmark)
        Private ReadOnly _list As New List(Of Bookmark)
        Default Public ReadOnly Property Item(ByVal index As Object) As Bookmark
            Get
                If TypeOf index Is String Then Return _list.FirstOrDefault(Function(b) b.Name = CStr(index))
                Return _list(CInt(index))
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Public Function Create(ByVal range As DocumentRange, ByVal name As String) As Bookmark
            _list.RemoveAll(Function(b) b.Name = name)
            Dim bm As New Bookmark(name, range)
            _list.Add(bm)
            Return bm
        End Function
        Public Sub Remove(ByVal bookmark As Bookmark)
            _list.Remove(bookmark)
        End Sub
        Friend Sub Clear()
            _list.Clear()
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of Bookmark) Implements IEnumerable(Of Bookmark).GetEnumerator
            Return _list.ToList().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Table
    End Class

    Public Class TableCell
        Public ReadOnly Property Table As Table
    End Class

    ''' <summary>Tables are not kept: the text here has none.</summary>
    Public Class TableCollection
        Public ReadOnly Property Count As Integer = 0
        Public Function GetTableCell(ByVal pos As DocumentPosition) As TableCell
            Return Nothing
        End Function
    End Class

    Public Class Document
        Private ReadOnly _owner As XtraRichEdit.RichEditControl
        Public ReadOnly Property Bookmarks As New BookmarkCollection
        Public ReadOnly Property Tables As New TableCollection

        Friend Sub New(ByVal owner As XtraRichEdit.RichEditControl)
            _owner = owner
        End Sub

        Public ReadOnly Property Selection As DocumentRange
            Get
                Return New DocumentRange(_owner.Box.SelectionStart, _owner.Box.SelectionLength)
            End Get
        End Property

        Public ReadOnly Property CaretPosition As DocumentPosition
            Get
                Return New DocumentPosition(_owner.Box.SelectionStart)
            End Get
        End Property

        Public ReadOnly Property Range As DocumentRange
            Get
                Return New DocumentRange(0, _owner.Box.TextLength)
            End Get
        End Property

        Public Function CreateRange(ByVal start As Integer, ByVal length As Integer) As DocumentRange
            Return New DocumentRange(start, length)
        End Function

        Public Function GetText(ByVal range As DocumentRange) As String
            Return _owner.Box.Text.Substring(range.Start.ToInt, range.Length)
        End Function

        Public Sub Copy(Optional ByVal range As DocumentRange = Nothing)
            If range IsNot Nothing Then _owner.Box.Select(range.Start.ToInt, range.Length)
            _owner.Box.Copy()
        End Sub

        ''' <summary>Saves as RTF, or plain text when asked.</summary>
        Public Sub SaveDocument(ByVal path As String, ByVal format As XtraRichEdit.DocumentFormat)
            ' Every format except PlainText is written as RTF here. DevExpress writes HTML,
            ' OpenXml or Doc when asked for them.
            IO.File.WriteAllText(path, If(format = XtraRichEdit.DocumentFormat.PlainText, _owner.Box.Text, _owner.Box.Rtf))
        End Sub

        Public Sub SaveDocument(ByVal stream As IO.Stream, ByVal format As XtraRichEdit.DocumentFormat)
            Dim w As New IO.StreamWriter(stream)
            w.Write(If(format = XtraRichEdit.DocumentFormat.PlainText, _owner.Box.Text, _owner.Box.Rtf))
            w.Flush()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraRichEdit.UI
    ''' <summary>The toolbar toggle for table grid lines: shows whether the lines are on.</summary>
    Public Class ToggleShowTableGridLinesItem
        Inherits ToolStripButton
        Public Sub New()
            CheckOnClick = True
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Public Class HyperlinkLabelControl
        Inherits LinkLabel
        ''' <summary>
        ''' This stub never applies these appearance settings to the label. DevExpress uses
        ''' ForeColor and Font when their Use flags are set.
        ''' </summary>
        Public ReadOnly Property Appearance As New AppearanceObject
    End Class

    Public Class AppearanceObject
        Public Property ForeColor As Color
        Public Property Font As Font
        Public ReadOnly Property Options As New AppearanceOptions
    End Class

    Public Class AppearanceOptions
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
    End Class
End Namespace
