Namespace Global.App
    Public NotInheritable Class SingletonHolder2382
        Public Shared Sub SetDirectory(path As Object)
            IO.Directory.SetCurrentDirectory(CStr(path))
        End Sub
    End Class
End Namespace
