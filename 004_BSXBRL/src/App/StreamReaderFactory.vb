Namespace Global.App
    ''' <summary>
    ''' Wraps the stream in a StreamReader, which detects the encoding from any byte-order mark.
    ''' </summary>
    Public NotInheritable Class StreamReaderFactory
        Public Shared Function CreateReader(stream As IO.Stream) As IO.StreamReader
            Return New IO.StreamReader(stream)
        End Function
    End Class
End Namespace
