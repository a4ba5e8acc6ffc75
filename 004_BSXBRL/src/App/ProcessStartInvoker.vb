Namespace Global.App
    Public NotInheritable Class ProcessStartInvoker
        Public Shared Function Start(process As Process) As Boolean
            ' Returns True when a new process was started.
            Return process.Start()
        End Function
    End Class
End Namespace
