Namespace Global.App
    Public NotInheritable Class EditorDocumentLoader
        Public Shared Function LoadDocument(editor As Object, path As Object) As Boolean
            ' Returns whatever the editor's LoadDocument gives for the path, converted to Boolean.
            Return editor.LoadDocument(path)
        End Function
    End Class
End Namespace
