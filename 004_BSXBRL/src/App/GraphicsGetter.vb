Namespace Global.App
    Public NotInheritable Class GraphicsGetter
        Public Shared Function GetGraphics(e) As Graphics
            ' The Graphics is valid only during the paint or print handler that supplied the
            ' event.
            Return e.Graphics
        End Function
    End Class
End Namespace
