Namespace Global.App
    Public NotInheritable Class DockSetter
        Public Shared Sub Apply(control, dock)
            ' The dock value decides which parent edge the control fills.
            control.Dock = dock
        End Sub
        Public Shared Sub SetDock(control, dock)
            ' Same as Apply.
            control.Dock = dock
        End Sub
    End Class
End Namespace
