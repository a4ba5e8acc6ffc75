Namespace Global.App
    Public NotInheritable Class CookieContainerFactory
        Public Shared Function Create() As Net.CookieContainer
            ' Starts with no cookies. Reusing one container across requests keeps the cookies the
            ' server set.
            Return New Net.CookieContainer()
        End Function
    End Class
End Namespace
