Namespace Global.App
    Public NotInheritable Class ControlActivator
        Public Shared Sub ActivateControl(control As Object)
            ' Calls Select() at run time; unlike ControlFocuser, it returns no success flag.
            control.Select()
        End Sub
    End Class
End Namespace
