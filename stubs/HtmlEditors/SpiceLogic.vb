' Stand-in for SpiceLogic WinHTMLEditor (commercial HTML editor control, not served here): the editor with its
' two tool strips and the toolbar items the designer adds. Only the members the callers use.
Namespace SpiceLogic.WinHTMLEditor

    Public Enum ToolStripHosts
        Toolbar1 = 0
        Toolbar2 = 1
        MainToolsToolbar = 2
        Top = 3
    End Enum

    Public Enum ScrollBarVisibility
        [Default] = 0
        Auto = 1
        AsNeeded = 2
        Vertical = 3
        Horizontal = 4
        Both = 5
        None = 6
    End Enum

    ''' <summary>A button the designer adds to one of the editor's tool strips.</summary>
    Public Class ToolStripOverrideItem
        Inherits ToolStripButton
        Public ReadOnly Property Host As ToolStripHosts
        Public Sub New(ByVal name As String, ByVal host As ToolStripHosts, ByVal visible As Boolean, ByVal enabled As Boolean, ByVal checkOnClick As Boolean, ByVal isChecked As Boolean, ByVal text As String, ByVal image As Image, ByVal backColor As Color, ByVal backgroundImage As Image, ByVal backgroundImageLayout As ImageLayout, ByVal displayStyle As ToolStripItemDisplayStyle, ByVal font As Font, ByVal foreColor As Color, ByVal imageAlign As ContentAlignment, ByVal imageScaling As ToolStripItemImageScaling, ByVal imageTransparentColor As Color, ByVal rightToLeft As RightToLeft, ByVal toolTipText As String, ByVal textAlign As ContentAlignment, ByVal textDirection As ToolStripTextDirection, ByVal textImageRelation As TextImageRelation, ByVal alignment As ToolStripItemAlignment, ByVal size As Size)
            Me.Name = name
            Me.Host = host
            Me.Visible = visible
            Me.Enabled = enabled
            Me.CheckOnClick = checkOnClick
            Me.Checked = isChecked
            Me.Text = text
            Me.Image = image
            If Not backColor.IsEmpty Then Me.BackColor = backColor
            Me.BackgroundImage = backgroundImage
            Me.BackgroundImageLayout = backgroundImageLayout
            Me.DisplayStyle = displayStyle
            Me.Font = font
            Me.ForeColor = foreColor
            Me.ImageAlign = imageAlign
            Me.ImageScaling = imageScaling
            Me.ImageTransparentColor = imageTransparentColor
            Me.RightToLeft = rightToLeft
            Me.ToolTipText = toolTipText
            Me.TextAlign = textAlign
            Me.TextDirection = textDirection
            Me.TextImageRelation = textImageRelation
            Me.Alignment = alignment
            Me.Size = size
        End Sub
    End Class

    Public Class ToolbarItem
        Inherits ToolStripOverrideItem
        Public Sub New(ByVal name As String, ByVal host As ToolStripHosts, ByVal visible As Boolean, ByVal enabled As Boolean, ByVal checkOnClick As Boolean, ByVal isChecked As Boolean, ByVal text As String, ByVal image As Image, ByVal backColor As Color, ByVal backgroundImage As Image, ByVal backgroundImageLayout As ImageLayout, ByVal displayStyle As ToolStripItemDisplayStyle, ByVal font As Font, ByVal foreColor As Color, ByVal imageAlign As ContentAlignment, ByVal imageScaling As ToolStripItemImageScaling, ByVal imageTransparentColor As Color, ByVal rightToLeft As RightToLeft, ByVal toolTipText As String, ByVal textAlign As ContentAlignment, ByVal textDirection As ToolStripTextDirection, ByVal textImageRelation As TextImageRelation, ByVal alignment As ToolStripItemAlignment, ByVal size As Size)
            MyBase.New(name, host, visible, enabled, checkOnClick, isChecked, text, image, backColor, backgroundImage, backgroundImageLayout, displayStyle, font, foreColor, imageAlign, imageScaling, imageTransparentColor, rightToLeft, toolTipText, textAlign, textDirection, textImageRelation, alignment, size)
        End Sub
    End Class

    ''' <summary>Items added here go onto the tool strip their Host names.</summary>
    Public Class EditorToolStripItemCollection
        Private ReadOnly _editor As HTMLEditor
        Friend Sub New(ByVal editor As HTMLEditor)
            _editor = editor
        End Sub
        Public Sub Add(ByVal item As ToolStripItem)
            Dim o As ToolStripOverrideItem = TryCast(item, ToolStripOverrideItem)
            Dim strip As ToolStrip = If(o IsNot Nothing AndAlso o.Host = ToolStripHosts.MainToolsToolbar, _editor.MainToolsToolbar, _editor.Toolbar1)
            strip.Items.Add(item)
        End Sub
    End Class

    ''' <summary>The spell-check settings the designer fills in (no dictionary is read here).</summary>
    Public Class SpellCheckPart
        Public Property ClientID As Object
        Public Property CustomDictionary As List(Of String)
        Public ReadOnly Property Spell As New SpellOptions
        Public ReadOnly Property RichEdit As New SpellRichEdit
        Public ReadOnly Property EditorToolbar As New ToolStrip
    End Class

    Public Class SpellOptions
        Public Property AlphabeticSuggestion As Boolean
        Public Property ClientID As Object
        Public Property Culture As Globalization.CultureInfo
        Public Property CultureString As String
        Public Property DictionaryFolder As Object
        Public Property EnableCustomDictionary As Object
        Public Property IgnoreAllCaps As Boolean
    End Class

    Public Class SpellRichEdit
        Inherits RichTextBox
        Public Property ClientID As Object
    End Class

    Public Class SpellChecker
        Public Property DictionaryFile As String
        Public Property Options As Object
    End Class

    Public Class SpellCheckOptions
        Public Property DictionaryFile As String
        Public Property SpellChecker As Object
    End Class

    Public Class HTMLEditor
        Inherits HtmlEditorBase

        Public ReadOnly Property Toolbar1 As New ToolStrip
        Public ReadOnly Property Toolbar2 As New ToolStrip
        Public ReadOnly Property MainToolsToolbar As New ToolStrip
        Public ReadOnly Property EditorToolStripItems As EditorToolStripItemCollection
        Public ReadOnly Property Toolbars As MstHtmlEditor.ToolbarCollection
        Public Property ActiveViewType As HTMLEditorControl.ViewTypes
        Public Property ScrollBars As Object
        Public ReadOnly Property SpellCheck As New SpellCheckPart
        Public ReadOnly Property SpellChecker As New SpellChecker
        Public ReadOnly Property SpellCheckOptions As New SpellCheckOptions
        Public ReadOnly Property SpellCheckerOptions As New SpellCheckOptions
        Public Property UseSpellCheck As Boolean
        ''' <summary>Names of the caller's controls shown next to the bottom toolbar.</summary>
        Public ReadOnly Property BottomToolbarExtension As New List(Of String)
        Public ReadOnly Property Browser As Control
            Get
                Return Source
            End Get
        End Property
        ' Designer settings kept as given.
        Public Property DocumentTitle As String
        Public Property IsStandAlone As Boolean
        Public Property ImagePath As String
        Public Property FontName As Font
        ''' <summary>The text colour of the editor's document.</summary>
        Public Shadows Property DefaultForeColor As Color
            Get
                Return Source.ForeColor
            End Get
            Set(ByVal value As Color)
                Source.ForeColor = value
            End Set
        End Property
        Public Property MenuFont As Font
        Public Property EditorContextMenuStrip As ContextMenuStrip
        Public Property EditorContextMenu As ContextMenuStrip
        Public Property ToolbarContextMenuStrip As ContextMenuStrip
        Public Property Charset As String
        Public Property BodyStyle As Object
        Public Property BodyColor As Color
        Public Property BaseUrl As String
        Public Property UseRelativeImageUrls As Boolean
        Public Property BodyBackgroundImagePath As String
        Public Property BodyBackgroundImage As Image
        Public Property WebBrowserBackColor As Color
        Public Property WaitCursor As Cursor
        Public Property ToolbarItemOverrider As Object
        Public Property ToolBarImageList As ImageList
        Public Property ThemeProvider As Object
        Public Property StyleSheet As String
        Public Property ScrollBarsVisibility As Object
        Public Property ScrollBarStyle As Object
        Public Property EditorForeColor As Color
        Public Property EditorCursor As Cursor
        Public Property EditorBackColor As Color
        Public Property CurrentForeColor As Color
        Public Property CurrentBorderColor As Color

        Public Sub New()
            EditorToolStripItems = New EditorToolStripItemCollection(Me)
            Toolbars = New MstHtmlEditor.ToolbarCollection(Toolbar1)
            Controls.Add(Toolbar2)
            Controls.Add(Toolbar1)
            Controls.Add(MainToolsToolbar)
        End Sub

        Public ReadOnly Property MainToolbar As ToolStrip
            Get
                Return MainToolsToolbar
            End Get
        End Property

        Public ReadOnly Property FormatToolbar As ToolStrip
            Get
                Return Toolbar2
            End Get
        End Property

        Public ReadOnly Property ToolbarFooter As ToolStrip
            Get
                Return Toolbar2
            End Get
        End Property

        Public ReadOnly Property Items As EditorToolStripItemCollection
            Get
                Return EditorToolStripItems
            End Get
        End Property

        ' Designer-set script settings; no script engine runs here.
        Public Property InvokeScriptFunction As String
        Public Property InvokeScriptText As String

        Public Property BodyString As String
            Get
                Return BodyHtml
            End Get
            Set(ByVal value As String)
                BodyHtml = value
            End Set
        End Property
    End Class

    Public Class HTMLEditorControl
        Inherits HTMLEditor
        Public Enum ViewTypes
            WYSIWYG = 0
            Html = 1
            Preview = 2
        End Enum
    End Class

End Namespace

Namespace System.Windows.Forms
    ''' <summary>The scroll-bar setting the SpiceLogic editor's designer code names in this namespace.</summary>
    Public Enum ScrollBarVisibility
        [Default] = 0
        Auto = 1
        Vertical = 3
        Horizontal = 4
        Both = 5
        None = 6
    End Enum
End Namespace
