''' <summary>
''' The HTML editor the notes tagging designer (frm_NewTagging1) places as txt_Html and HtmlEditorControl1: the
''' HtmlEditorControl those fields are declared as.
''' </summary>
Public Class WinHTMLEditorControl
    Inherits Microsoft.ConsultingServices.HtmlEditor.HtmlEditorControl
End Class
