' Stand-in for MstHtmlEditor (an HTML editor control, not served here): the editor and the toolbar buttons its
' designer adds through Toolbars.Add2; and, under the name frm_HTML's designer gives it, the editor with an HTML property.
Namespace MstHtmlEditor

    Public Class NewToolbarControl
        Inherits SpiceLogic.WinHTMLEditor.ToolStripOverrideItem
        Public Sub New(ByVal name As String, ByVal host As SpiceLogic.WinHTMLEditor.ToolStripHosts, ByVal visible As Boolean, ByVal enabled As Boolean, ByVal checkOnClick As Boolean, ByVal isChecked As Boolean, ByVal text As String, ByVal image As Image, ByVal backColor As Color, ByVal backgroundImage As Image, ByVal backgroundImageLayout As ImageLayout, ByVal displayStyle As ToolStripItemDisplayStyle, ByVal font As Font, ByVal foreColor As Color, ByVal imageAlign As ContentAlignment, ByVal imageScaling As ToolStripItemImageScaling, ByVal imageTransparentColor As Color, ByVal rightToLeft As RightToLeft, ByVal toolTipText As String, ByVal textAlign As ContentAlignment, ByVal textDirection As ToolStripTextDirection, ByVal textImageRelation As TextImageRelation, ByVal alignment As ToolStripItemAlignment, ByVal size As Size)
            MyBase.New(name, host, visible, enabled, checkOnClick, isChecked, text, image, backColor, backgroundImage, backgroundImageLayout, displayStyle, font, foreColor, imageAlign, imageScaling, imageTransparentColor, rightToLeft, toolTipText, textAlign, textDirection, textImageRelation, alignment, size)
        End Sub
    End Class

    Public Class ToolbarCollection
        Private ReadOnly _strip As ToolStrip
        Friend Sub New(ByVal strip As ToolStrip)
            _strip = strip
        End Sub
        Public Sub Add2(ByVal item As ToolStripItem)
            _strip.Items.Add(item)
        End Sub
    End Class

    Public Class HtmlEditor
        Inherits SpiceLogic.WinHTMLEditor.HTMLEditor
    End Class

End Namespace

' The same editor under the full name frm_HTML's designer gives it, with its HTML property (the whole document).
Namespace BaiqiSoft.HtmlEditorControl

    Public Class MstHtmlEditor
        Inherits HtmlEditorBase

        Public Property HTML As String
            Get
                Return DocumentHtml
            End Get
            Set(ByVal value As String)
                DocumentHtml = value
            End Set
        End Property
    End Class

End Namespace
