Namespace Global.App
    Public NotInheritable Class ReportWriter
        Public Shared Sub Write(writer, text)
            ' Write adds the text with no line end. WriteLine below also appends the writer's line
            ' terminator.
            writer.Write(text)
        End Sub
        Public Shared Sub WriteLine(writer, text)
            writer.WriteLine(text)
        End Sub
    End Class
End Namespace
