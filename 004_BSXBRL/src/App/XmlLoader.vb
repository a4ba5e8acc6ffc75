Namespace Global.App
    Public NotInheritable Class XmlLoader
        ''' <summary>
        ''' Both parameters are untyped, so Load is resolved on document at run time.
        ''' </summary>
        Public Shared Sub Load(document, path)
            document.Load(path)
        End Sub
    End Class
End Namespace
