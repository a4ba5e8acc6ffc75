Namespace Global.App
    ''' <summary>
    ''' On a Stream, writes count bytes of buffer starting at offset, so offset 2 and count 3 write
    ''' buffer(2) through buffer(4).
    ''' </summary>
    Public NotInheritable Class StreamBytesWriter
        Public Shared Sub Write(stream As Object, buffer As Object, offset As Object, count As Object)
            stream.Write(buffer, offset, count)
        End Sub
    End Class
End Namespace
