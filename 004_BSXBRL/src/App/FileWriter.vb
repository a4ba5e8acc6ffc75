Namespace Global.App
    Public NotInheritable Class FileWriter
        ''' <summary>
        ''' Writes count bytes from buffer, starting at offset, to the stream late-bound.
        ''' </summary>
        Public Shared Sub Write(stream, buffer, offset, count)
            stream.Write(buffer, offset, count)
        End Sub
    End Class
End Namespace
