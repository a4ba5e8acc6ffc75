Namespace Global.App
    Public NotInheritable Class DockStateSetter
        Public Shared Sub Apply(content As Object, state As Object)
            ' Late-bound DockState assignment from the docking library.
            content.DockState = state
        End Sub
    End Class
End Namespace
