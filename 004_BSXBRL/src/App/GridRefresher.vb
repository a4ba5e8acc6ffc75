Namespace Global.App
    Public NotInheritable Class GridRefresher
        ''' <summary>
        ''' All three methods call Refresh, which invalidates the control and repaints it
        ''' immediately instead of waiting for the next paint message.
        ''' </summary>
        Public Shared Sub Refresh(control)
            control.Refresh()
        End Sub
        Public Shared Sub Apply(control)
            control.Refresh()
        End Sub
        Public Shared Sub RefreshForm(control)
            control.Refresh()
        End Sub
    End Class
End Namespace
