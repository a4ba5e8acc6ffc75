Namespace Global.App
    ''' <summary>
    ''' SetEditorValue and SetHtml replace only the body through BodyHtml; Load and SetSource
    ''' replace the whole document through DocumentHtml. Pick the pair that matches how much of the
    ''' page should change.
    ''' </summary>
    Public NotInheritable Class EditorHtmlSetter
        Public Shared Sub SetEditorValue(editor As Object, html As Object)
            editor.BodyHtml = html
        End Sub
        Public Shared Sub SetHtml(editor As Object, html As Object)
            editor.BodyHtml = html
        End Sub
        Public Shared Sub Load(editor As Object, html As Object)
            editor.DocumentHtml = html
        End Sub
        Public Shared Sub SetSource(editor As Object, html As Object)
            editor.DocumentHtml = html
        End Sub
    End Class
End Namespace
