Namespace Global.App
    Public NotInheritable Class ApplicationPathReader
        ''' <summary>
        ''' ExecutablePath includes the executable's file name.
        ''' </summary>
        Public Shared Function GetExecutablePath() As String
            Return Application.ExecutablePath
        End Function
        ''' <summary>
        ''' StartupPath gives only the folder that contains the executable.
        ''' </summary>
        Public Shared Function GetStartupPath() As String
            Return Application.StartupPath
        End Function
    End Class
End Namespace
