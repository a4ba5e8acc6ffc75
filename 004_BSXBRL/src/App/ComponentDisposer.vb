Namespace Global.App
    Public NotInheritable Class ComponentDisposer
        Public Shared Sub DisposeUtil(o)
            ' Disposes only IDisposable objects; Nothing and anything else are ignored without
            ' error.
            If TypeOf o Is IDisposable Then CType(o, IDisposable).Dispose()
        End Sub
    End Class
End Namespace
