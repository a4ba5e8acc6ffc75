Namespace Global.App
    Public NotInheritable Class SharedInstanceType126
        Public Shared Function GetReadyState(browser As Object) As Object
            Return browser.ReadyState
        End Function
    End Class
End Namespace
