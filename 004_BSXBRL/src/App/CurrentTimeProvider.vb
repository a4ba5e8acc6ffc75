Namespace Global.App
    Public NotInheritable Class CurrentTimeProvider
        Public Shared Function GetNow() As Date
            ' Local time with date and time of day. For the date alone, use
            ' DateTimeProvider.Today.
            Return DateTime.Now
        End Function
    End Class
End Namespace
