Namespace Global.App
    Public NotInheritable Class ProcessLauncher
        Public Shared Function Start(info As ProcessStartInfo) As Process
            ' Starts a process from info. The result can be Nothing when no new process is
            ' started.
            Return Process.Start(info)
        End Function
    End Class
End Namespace
