Namespace Global.App
    Public NotInheritable Class ControlNameSetter
        ''' <summary>
        ''' Assigns Name at run time; Apply and NameSetterForm make the same assignment on any
        ''' object with a writable Name.
        ''' </summary>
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
