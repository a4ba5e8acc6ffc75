Namespace Global.App
    Public NotInheritable Class BackColorSetter
        Public Shared Sub SetBackColor(control, color)
            ' Late-bound BackColor assignment on any object that exposes that property.
            control.BackColor = color
        End Sub
    End Class
End Namespace
