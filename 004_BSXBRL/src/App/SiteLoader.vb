' The table behind this holder is not part of the source; every lookup returns an empty value.
Namespace Global.App
    Public NotInheritable Class SiteLoader
        Public Shared Function NormalSiteLoader() As Object
            Return Nothing
        End Function
    End Class
End Namespace
