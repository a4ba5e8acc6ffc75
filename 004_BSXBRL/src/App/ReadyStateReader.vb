Namespace Global.App
    Public NotInheritable Class ReadyStateReader
        Public Shared Function GetReadyState(browser As Object) As Object
            ' Returns ReadyState as Object, without any conversion.
            Return browser.ReadyState
        End Function
    End Class
End Namespace
