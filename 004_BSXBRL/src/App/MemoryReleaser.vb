Namespace Global.App
    Public NotInheritable Class MemoryReleaser
        Public Shared Sub Release()
            ' Forces an immediate collection of all generations. Finalizers still run later on
            ' their own thread.
            GC.Collect()
        End Sub
    End Class
End Namespace
