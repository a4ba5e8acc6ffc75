Namespace Global.App
    Public NotInheritable Class EmptyEventArgsProvider
        ''' <summary>
        ''' Both methods return the shared EventArgs.Empty instance; nothing is allocated per call.
        ''' </summary>
        Public Shared Function GetEmpty() As EventArgs
            Return EventArgs.Empty
        End Function
        Public Shared Function CreateArgs() As EventArgs
            Return EventArgs.Empty
        End Function
    End Class
End Namespace
