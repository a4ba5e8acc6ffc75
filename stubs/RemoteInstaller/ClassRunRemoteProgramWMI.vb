' Plain stand-in for the remote-run library (Remote.Installer.Child, not available): there is no WMI
' here to start a program on another PC, so the remote run always reports failure.
Namespace Remote.Installer.Child
    Public Class ClassRunRemoteProgramWMI
        Public Function RunProgramWMI(ByVal Computer As String, ByVal CommandLine As String, ByVal WaitForExit As Boolean) As Boolean
            Return False
        End Function
    End Class
End Namespace
