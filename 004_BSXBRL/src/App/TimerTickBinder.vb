Namespace Global.App
    Public NotInheritable Class TimerTickBinder
        Public Shared Sub Bind(timer, handler)
            ' Each call adds another subscription, so binding twice runs the handler twice per
            ' tick.
            AddHandler CType(timer, Timer).Tick, CType(handler, EventHandler)
        End Sub
    End Class
End Namespace
