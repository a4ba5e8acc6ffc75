Namespace Global.App
    Public NotInheritable Class BordersProvider
        Public Shared Function GetBorders(range)
            ' Returns range.Borders through late binding, reading the property anew on each call.
            Return range.Borders
        End Function
    End Class
End Namespace
