Namespace Global.App
    Public NotInheritable Class AdapterFactory
        Public Shared Sub Initialize()
            Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
        End Sub
        Public Shared Sub ClearError()
            Initialize()
        End Sub
    End Class
End Namespace
