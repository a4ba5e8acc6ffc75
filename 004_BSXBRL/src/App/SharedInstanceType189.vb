Namespace Global.App
    Public NotInheritable Class SharedInstanceType189
        Public Shared Function GetPath() As String
            Return IO.Directory.GetCurrentDirectory()
        End Function
    End Class
End Namespace
