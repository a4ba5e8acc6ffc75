Namespace Global.App
    Public NotInheritable Class ControlForeColorSetter
        Public Shared Sub Apply(control, color)
            ' Assigns ForeColor by late binding and converts color at run time.
            control.ForeColor = color
        End Sub
    End Class
End Namespace
