Namespace Global.App
    Public NotInheritable Class CurrentDirectorySetter
        Public Shared Sub SetDirectory(path As Object)
            ' This changes how relative paths resolve for the whole process, not just the caller.
            IO.Directory.SetCurrentDirectory(CStr(path))
        End Sub
    End Class
End Namespace
