Namespace Global.App
    ''' <summary>
    ''' Starts a program through Interaction.Shell, which returns its process ID, or zero if wait is
    ''' set and the program exits before timeout.
    ''' </summary>
    Public NotInheritable Class ShellRunner
        Public Shared Function Run(pathName As Object, style As AppWinStyle, wait As Boolean, timeout As Integer) As Integer
            Return Interaction.Shell(CStr(pathName), style, wait, timeout)
        End Function
    End Class
End Namespace
