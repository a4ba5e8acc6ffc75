Namespace Global.App
    Public NotInheritable Class LocationSetter
        Public Shared Sub SetLocation(control, location)
            ' Location is measured from the parent's client area, not from the screen.
            control.Location = location
        End Sub
    End Class
End Namespace
