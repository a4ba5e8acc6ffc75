Namespace Global.App
    Public NotInheritable Class ResizeHandlerBinder
        Public Shared Sub AddResizeHandler(control As Control, handler As EventHandler)
            ' Each call adds the handler again, so binding it twice makes it run twice on every
            ' resize.
            AddHandler control.Resize, handler
        End Sub
    End Class
End Namespace
