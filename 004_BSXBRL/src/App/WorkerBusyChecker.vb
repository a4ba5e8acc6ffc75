Namespace Global.App
    Public NotInheritable Class WorkerBusyChecker
        ''' <summary>
        ''' True while DoWork is running, and RunWorkerAsync throws if it is called then.
        ''' </summary>
        Public Shared Function IsBusy(worker As Object) As Boolean
            Return worker.IsBusy
        End Function
    End Class
End Namespace
