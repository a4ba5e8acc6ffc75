Namespace Global.App
    Public NotInheritable Class MemoryReleaser
        Public Shared Sub Shutdown()
            GC.Collect()
        End Sub
        Public Shared Sub Release()
            GC.Collect()
        End Sub
    End Class
End Namespace
