Namespace Global.App
    Public NotInheritable Class InstanceHolder215
        Public Shared Function GetDownloadFolder() As String
            Return IO.Path.GetTempPath()
        End Function
    End Class
End Namespace
