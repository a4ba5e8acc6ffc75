Namespace Global.App
    Public NotInheritable Class MenuItemStateSetter
        ''' <summary>
        ''' SetVisible, SetItemVisible and Apply all set Visible. SetEnabled sets Enabled.
        ''' </summary>
        Public Shared Sub SetVisible(item As Object, visible As Boolean)
            item.Visible = visible
        End Sub
        Public Shared Sub SetState(item As Object, state As Boolean)
            ' SetState changes only the check mark, not visibility.
            item.Checked = state
        End Sub
        Public Shared Sub SetEnabled(item As Object, enabled As Boolean)
            item.Enabled = enabled
        End Sub
        Public Shared Sub SetItemVisible(item As Object, visible As Boolean)
            item.Visible = visible
        End Sub
        Public Shared Sub Apply(item As Object, visible As Boolean)
            item.Visible = visible
        End Sub
    End Class
End Namespace
