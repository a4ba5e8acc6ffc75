''' <summary>htmlControl: the note editor's body, as HTML and as plain text (frm_NewTagging1).</summary>
Partial Public Class htmlControl
    Public Shared Function GetBody(ByVal editor As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl) As String
        Return editor.BodyHtml
    End Function
    Public Shared Function GetBodyText(ByVal editor As Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl) As String
        Return editor.BodyText
    End Function
End Class
