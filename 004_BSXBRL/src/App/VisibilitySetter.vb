Namespace Global.App
    Public NotInheritable Class VisibilitySetter
        ''' <summary>
        ''' SetVisible, Apply and SetState set Visible, which hides the control along with its
        ''' children, while SetEnabled sets Enabled and leaves the control shown.
        ''' </summary>
        Public Shared Sub SetVisible(control, value)
            control.Visible = value
        End Sub
        Public Shared Sub Apply(control, value)
            control.Visible = value
        End Sub
        Public Shared Sub SetState(control, value)
            control.Visible = value
        End Sub
        Public Shared Sub SetEnabled(control, value)
            control.Enabled = value
        End Sub
    End Class
End Namespace
