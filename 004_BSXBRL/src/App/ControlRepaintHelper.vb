Namespace Global.App
    Public NotInheritable Class ControlRepaintHelper
        Public Shared Sub Apply(control)
            ' Refresh() invalidates the control and repaints it at once; Run and Refresh make the
            ' same call.
            control.Refresh()
        End Sub
        Public Shared Sub SendToBack(control)
            ' Moves the control to the back of its parent's z-order.
            control.SendToBack()
        End Sub
        Public Shared Sub Run(control)
            control.Refresh()
        End Sub
        Public Shared Sub Update(control)
            ' Update() paints only regions that are already invalid and invalidates nothing
            ' itself.
            control.Update()
        End Sub
        Public Shared Sub Refresh(control)
            control.Refresh()
        End Sub
        Public Shared Sub Hide(control)
            ' Hides the control, the same as setting Visible to False.
            control.Hide()
        End Sub
    End Class
End Namespace
