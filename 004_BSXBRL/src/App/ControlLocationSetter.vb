Namespace Global.App
    Public NotInheritable Class ControlLocationSetter
        Public Shared Sub SetLocation(control As Object, location As Point)
            ' Moves the control; location is in the parent's client coordinates.
            control.Location = location
        End Sub
    End Class
End Namespace
