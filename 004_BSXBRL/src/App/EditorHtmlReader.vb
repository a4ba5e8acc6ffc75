Namespace Global.App
    Public NotInheritable Class EditorHtmlReader
        ''' <summary>
        ''' Returns the editor's BodyHtml as a String, read late-bound at run time.
        ''' </summary>
        Public Shared Function GetHtml(editor As Object) As String
            Return editor.BodyHtml
        End Function
    End Class
End Namespace
