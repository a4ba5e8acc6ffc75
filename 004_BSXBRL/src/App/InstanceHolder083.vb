Namespace Global.App
    Public NotInheritable Class InstanceHolder083
        Public Shared Sub WriteLine(writer, text)
            writer.WriteLine(text)
        End Sub
    End Class
End Namespace
