Namespace Global.App
    Public NotInheritable Class PanelLocator
        Public Shared Function GetScreenLocation(control) As Point
            ' Converts the control's top-left client corner to screen coordinates.
            Return control.PointToScreen(Point.Empty)
        End Function
    End Class
End Namespace
