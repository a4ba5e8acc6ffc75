Namespace Global.App
    Public NotInheritable Class SingletonHolder4122
        Public Shared Sub Navigate(browser As Object, url As Object)
            browser.Navigate(url)
        End Sub
    End Class
End Namespace
