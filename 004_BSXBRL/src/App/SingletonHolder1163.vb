Namespace Global.App
    Public NotInheritable Class SingletonHolder1163
        Public Shared Sub AddResizeHandler(control As Control, handler As EventHandler)
            AddHandler control.Resize, handler
        End Sub
    End Class
End Namespace
