Namespace Global.App
    Public NotInheritable Class WorkingDirectorySetter
        ''' <summary>
        ''' CStr converts the late-bound directory to text before it is assigned, so any value that
        ''' converts to a string is accepted.
        ''' </summary>
        Public Shared Sub SetWorkingDirectory(info As ProcessStartInfo, directory As Object)
            info.WorkingDirectory = CStr(directory)
        End Sub
    End Class
End Namespace
