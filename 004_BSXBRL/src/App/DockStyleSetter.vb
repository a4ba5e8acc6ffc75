Namespace Global.App
    Public NotInheritable Class DockStyleSetter
        Public Shared Sub Apply(control, dock)
            ' Same assignment as DockSetter.Apply.
            control.Dock = dock
        End Sub
    End Class
End Namespace
