Namespace Global.App
    Public NotInheritable Class ProjectErrorClearer
        Public Shared Sub ClearProjectError()
            ' Resets the VB Err object, as an On Error handler does.
            Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
        End Sub
        Public Shared Sub ClearError()
            ' ClearError forwards to ClearProjectError.
            ClearProjectError()
        End Sub
    End Class
End Namespace
