Namespace Global.App
    Public NotInheritable Class TextBinder
        Public Shared Sub Apply(control, name)
            control.Name = name
        End Sub
    End Class
End Namespace
