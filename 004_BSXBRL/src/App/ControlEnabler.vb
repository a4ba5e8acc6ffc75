Namespace Global.App
    Public NotInheritable Class ControlEnabler
        Public Shared Sub Apply(control, value)
            ' Sets Enabled; in WinForms, disabling a container also disables its children.
            ' SetEnabled is identical.
            control.Enabled = value
        End Sub
        Public Shared Sub SetEnabled(control, value)
            control.Enabled = value
        End Sub
    End Class
End Namespace
