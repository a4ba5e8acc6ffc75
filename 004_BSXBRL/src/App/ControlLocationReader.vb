Namespace Global.App
    Public NotInheritable Class ControlLocationReader
        Public Shared Function GetLocation(control As Object) As Point
            ' Reads Location as a Point, relative to the parent's client area.
            Return control.Location
        End Function
    End Class
End Namespace
