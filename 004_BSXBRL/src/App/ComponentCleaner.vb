Namespace Global.App
    Public NotInheritable Class ComponentCleaner
        Public Shared Sub DisposeUtil(o)
            ' Skips Nothing; otherwise it makes a late-bound Dispose() call, which throws if the
            ' object has no Dispose member.
            If o IsNot Nothing Then o.Dispose()
        End Sub
    End Class
End Namespace
