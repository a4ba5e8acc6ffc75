Namespace Global.App
    Public NotInheritable Class ControlAdder
        Public Shared Sub AddControl(controls, control)
            ' Adds control to the collection; in WinForms this also sets its Parent and removes it
            ' from any earlier parent. Add is identical.
            controls.Add(control)
        End Sub
        Public Shared Sub Add(controls, control)
            controls.Add(control)
        End Sub
    End Class
End Namespace
