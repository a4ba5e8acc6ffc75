Namespace Global.App
    Public NotInheritable Class TimerFactory
        ''' <summary>
        ''' The new timer is disabled, so bind Tick and set Interval before enabling it.
        ''' </summary>
        Public Shared Function Create() As Timer
            Return New Timer()
        End Function
    End Class
End Namespace
