Namespace Global.App
    Public NotInheritable Class BackgroundWorkerFactory
        Public Shared Function Create() As System.ComponentModel.BackgroundWorker
            ' The new worker starts with both progress reporting and cancellation support switched
            ' off.
            Return New System.ComponentModel.BackgroundWorker()
        End Function
    End Class
End Namespace
