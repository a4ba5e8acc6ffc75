Namespace Global.App
    Public NotInheritable Class ValuesClearer
        Public Shared Sub Apply(values As Object)
            ' Calls Clear late-bound on whatever collection-like object is passed in.
            values.Clear()
        End Sub
    End Class
End Namespace
