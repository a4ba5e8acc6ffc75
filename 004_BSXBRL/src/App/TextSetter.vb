Namespace Global.App
    Public NotInheritable Class TextSetter
        Public Shared Sub SetName(control, name)
            control.Name = name
        End Sub
        Public Shared Sub Apply(control, name)
            control.Name = name
        End Sub
        Public Shared Sub NameSetterForm(control, name)
            control.Name = name
        End Sub
    End Class
End Namespace
