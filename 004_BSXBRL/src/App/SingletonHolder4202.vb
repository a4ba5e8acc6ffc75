Namespace Global.App
    Public NotInheritable Class SingletonHolder4202
        Public Shared Function IsBusy(browser As Object) As Boolean
            Return browser.IsBusy
        End Function
    End Class
End Namespace
