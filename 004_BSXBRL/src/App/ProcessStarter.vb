Namespace Global.App
    Public NotInheritable Class ProcessStarter
        Public Shared Function Start(path) As Process
            ' Starts the file at path. The result can be Nothing when no new process is started.
            Return Process.Start(CStr(path))
        End Function
    End Class
End Namespace
