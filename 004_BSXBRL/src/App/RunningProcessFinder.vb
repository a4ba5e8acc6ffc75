Namespace Global.App
    Public NotInheritable Class RunningProcessFinder
        ''' <summary>
        ''' Both methods convert the name with CStr and pass it to Process.GetProcessesByName, which
        ''' takes a name without extension and returns an empty array when no process of that name
        ''' runs.
        ''' </summary>
        Public Shared Function GetProcesses(name As Object) As Process()
            Return Process.GetProcessesByName(CStr(name))
        End Function
        Public Shared Function GetProcessesByName(name As Object) As Process()
            Return Process.GetProcessesByName(CStr(name))
        End Function
    End Class
End Namespace
