Namespace Global.App
    Public NotInheritable Class ControlRefresher2
        Public Shared Sub Refresh(control)
            ' Refresh() invalidates the control and its children and repaints them at once;
            ' RefreshControl and Apply are identical.
            control.Refresh()
        End Sub
        ''' <summary>
        ''' Moves the control to the front of its parent's z-order.
        ''' </summary>
        Public Shared Sub BringToFront(control)
            control.BringToFront()
        End Sub
        Public Shared Sub RefreshControl(control)
            control.Refresh()
        End Sub
        Public Shared Sub Activate(form)
            ' Activates the form, which brings it to the front while the application is active.
            form.Activate()
        End Sub
        Public Shared Sub Apply(control)
            control.Refresh()
        End Sub
    End Class
End Namespace
