Namespace Global.App
    Public NotInheritable Class TimerIntervalHelper
        Public Shared Sub SetInterval(timer, interval)
            ' Interval is in milliseconds, and the late-bound value is converted at runtime.
            timer.Interval = interval
        End Sub
    End Class
End Namespace
