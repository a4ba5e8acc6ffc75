Namespace Global.App
    Public NotInheritable Class FontSetter2
        Public Shared Sub Apply(control, color)
            control.ForeColor = color
        End Sub
    End Class
End Namespace
