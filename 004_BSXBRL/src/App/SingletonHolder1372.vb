Namespace Global.App
    Public NotInheritable Class SingletonHolder1372
        Public Shared Sub DrawFocusRectangle(e As DrawItemEventArgs)
            e.DrawFocusRectangle()
        End Sub
    End Class
End Namespace
