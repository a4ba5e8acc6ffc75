Namespace Global.App
    Public NotInheritable Class WorkerRunner
        ''' <summary>
        ''' The first four members make the same RunWorkerAsync call, which throws
        ''' InvalidOperationException if the worker is already busy.
        ''' </summary>
        Public Shared Sub RunWorkerAsync(worker As Object)
            worker.RunWorkerAsync()
        End Sub
        Public Shared Sub Start(worker As Object)
            worker.RunWorkerAsync()
        End Sub
        Public Shared Sub RunAsync(worker As Object)
            worker.RunWorkerAsync()
        End Sub
        Public Shared Sub RunWorker(worker As Object)
            worker.RunWorkerAsync()
        End Sub
        ''' <summary>
        ''' CancelAsync only sets CancellationPending, and it throws unless
        ''' WorkerSupportsCancellation is True.
        ''' </summary>
        Public Shared Sub CancelWorker(worker As Object)
            worker.CancelAsync()
        End Sub
    End Class
End Namespace
