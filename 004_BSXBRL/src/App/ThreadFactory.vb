Namespace Global.App
    Public NotInheritable Class ThreadFactory
        Public Shared Function CreateThread(start As Threading.ThreadStart) As Threading.Thread
            ' The thread is created unstarted; ThreadStarter.StartThread must be called to run it.
            Return New Threading.Thread(start)
        End Function
    End Class
End Namespace
