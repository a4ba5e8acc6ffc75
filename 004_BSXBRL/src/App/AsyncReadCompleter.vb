Namespace Global.App
    Public NotInheritable Class AsyncReadCompleter
        Public Shared Function EndRead(stream As IO.Stream, result As IAsyncResult) As Integer
            ' Blocks until the read started by BeginRead finishes, then returns the number of
            ' bytes read, which is 0 at the end of the stream.
            Return stream.EndRead(result)
        End Function
    End Class
End Namespace
