Namespace Global.App
    Public NotInheritable Class BrowserNavigator
        Public Shared Sub Navigate(browser As Object, url As Object)
            ' Navigation only starts here and the call returns at once; BrowserBusyChecker.IsBusy
            ' reports whether loading continues.
            browser.Navigate(url)
        End Sub
    End Class
End Namespace
