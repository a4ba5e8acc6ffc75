Namespace Global.App
    Public NotInheritable Class NextControlFinder
        Public Shared Function Resolve(container As Control, control As Control, forward As Boolean) As Control
            ' Returns the control after control in tab order within container, or the one before
            ' it when forward is False.
            Return container.GetNextControl(control, forward)
        End Function
    End Class
End Namespace
