Namespace Global.App
    Public NotInheritable Class FileCloser
        ''' <summary>
        ''' Closes the stream late-bound; call once writing is done, for example after
        ''' FileOpener.Open.
        ''' </summary>
        Public Shared Sub Close(stream)
            stream.Close()
        End Sub
    End Class
End Namespace
