Namespace Global.App
    Public NotInheritable Class AsyncReadStarter
        ''' <summary>
        ''' Starts reading up to count bytes into buffer at offset. The callback runs on completion
        ''' and should pass its result to AsyncReadCompleter.EndRead.
        ''' </summary>
        Public Shared Function BeginRead(stream As IO.Stream, buffer As Byte(), offset As Integer, count As Integer, callback As AsyncCallback, state As Object) As IAsyncResult
            Return stream.BeginRead(buffer, offset, count, callback, state)
        End Function
    End Class
End Namespace
