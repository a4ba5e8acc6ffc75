Namespace Global.App
    Public NotInheritable Class WriterCloser
        ''' <summary>
        ''' CloseWriter and Close make the same late-bound Close call on writer.
        ''' </summary>
        Public Shared Sub CloseWriter(writer As Object)
            writer.Close()
        End Sub
        Public Shared Sub Close(writer As Object)
            writer.Close()
        End Sub
        Public Shared Sub Flush(writer As Object)
            writer.Flush()
        End Sub
        ''' <summary>
        ''' DisposeWriter and DisposeData both call Dispose on their argument. Neither checks for
        ''' Nothing, so Nothing makes the late-bound call throw.
        ''' </summary>
        Public Shared Sub DisposeWriter(writer As Object)
            writer.Dispose()
        End Sub
        Public Shared Sub DisposeData(writer As Object)
            writer.Dispose()
        End Sub
    End Class
End Namespace
