Namespace Global.App
    Public NotInheritable Class DateTimeProvider
        Public Shared Function Today() As Date
            ' The local date with its time set to midnight.
            Return Date.Today
        End Function
    End Class
End Namespace
