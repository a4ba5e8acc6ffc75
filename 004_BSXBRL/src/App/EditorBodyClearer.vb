Namespace Global.App
    Public NotInheritable Class EditorBodyClearer
        ''' <summary>
        ''' Empties the editor's body by setting BodyHtml to the empty string.
        ''' </summary>
        Public Shared Sub Clear(editor As Object)
            editor.BodyHtml = ""
        End Sub
    End Class
End Namespace
