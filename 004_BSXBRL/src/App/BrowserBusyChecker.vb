Namespace Global.App
    Public NotInheritable Class BrowserBusyChecker
        Public Shared Function IsBusy(browser As Object) As Boolean
            ' Reads IsBusy by late binding and converts it to Boolean on return.
            Return browser.IsBusy
        End Function
    End Class
End Namespace
