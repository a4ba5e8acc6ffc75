Namespace Global.App
    Public NotInheritable Class ProcessKiller
        Public Shared Sub Kill(process As Object)
            ' Ends the process at once through a late-bound Kill call.
            process.Kill()
        End Sub
    End Class
End Namespace
