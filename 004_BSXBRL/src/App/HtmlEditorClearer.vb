Namespace Global.App
    Public NotInheritable Class HtmlEditorClearer
        ''' <summary>
        ''' SetHtml and SetContent both replace BodyHtml. SetText writes Text instead, which is a
        ''' separate property of the editor.
        ''' </summary>
        Public Shared Sub SetHtml(editor, html)
            editor.BodyHtml = html
        End Sub
        Public Shared Sub SetContent(editor, html)
            editor.BodyHtml = html
        End Sub
        Public Shared Sub SetText(editor, text)
            editor.Text = text
        End Sub
    End Class
End Namespace
