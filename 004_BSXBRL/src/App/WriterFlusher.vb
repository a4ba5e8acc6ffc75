Namespace Global.App
    Public NotInheritable Class WriterFlusher
        ''' <summary>
        ''' Each method forwards one late-bound call to writer and does no Nothing check.
        ''' </summary>
        Public Shared Sub Flush(writer As Object)
            writer.Flush()
        End Sub
        ''' <summary>
        ''' Close, CloseWriter and CloseFile make the same Close call.
        ''' </summary>
        Public Shared Sub Close(writer As Object)
            writer.Close()
        End Sub
        Public Shared Sub CloseWriter(writer As Object)
            writer.Close()
        End Sub
        Public Shared Sub CloseFile(writer As Object)
            writer.Close()
        End Sub
    End Class
End Namespace
