''' <summary>Loads html into the note editor and switches its edit mode.</summary>
Public NotInheritable Class HtmlLoad
    Public Shared Sub ApplyInHtml1(ByVal editor As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl, ByVal html As String)
        editor.InnerHtml = html
    End Sub
End Class

Public NotInheritable Class htmlControl
    Public Shared Sub SetDesignMode(ByVal editor As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl, ByVal design As Boolean)
        editor.ToolbarVisible = design
        editor.Enabled = design
    End Sub
End Class
