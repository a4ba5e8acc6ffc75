Namespace Global.App
    Public NotInheritable Class ErrorHandler
        ''' <summary>
        ''' Clears the Err object's error state that ErrorLogger.LogException leaves behind.
        ''' </summary>
        Public Shared Sub Recover()
            Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
        End Sub
    End Class
End Namespace
