''' <summary>Puts HTML into an editor control (frm_Taxonomy drops a field for the clicked element).</summary>
Public Module RichTextBoxExtensions
    Public Sub InsertHtml(ByVal editor As HtmlEditorBase, ByVal html As String)
        editor.BodyHtml &= html
    End Sub
End Module
