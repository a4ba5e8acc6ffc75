Namespace Global.App
    Public NotInheritable Class TextWriterHelper
        ''' <summary>
        ''' WriteLine adds the writer's newline after the text, while Write below adds nothing; both
        ''' are late-bound.
        ''' </summary>
        Public Shared Sub WriteLine(writer As Object, text As Object)
            writer.WriteLine(text)
        End Sub
        Public Shared Sub Write(writer As Object, text As Object)
            writer.Write(text)
        End Sub
    End Class
End Namespace
