Namespace Global.App
    Public NotInheritable Class TextLineWriter
        ''' <summary>
        ''' The call is late-bound, so the WriteLine overload follows the runtime type of text.
        ''' </summary>
        Public Shared Sub WriteLine(writer, text)
            writer.WriteLine(text)
        End Sub
    End Class
End Namespace
