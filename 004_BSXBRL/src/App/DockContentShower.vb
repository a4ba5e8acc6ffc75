Namespace Global.App
    Public NotInheritable Class DockContentShower
        Public Shared Sub Show(content As Object, dockPanel As Object)
            ' Late-bound Show(dockPanel): the content is shown docked inside the given panel.
            content.Show(dockPanel)
        End Sub
    End Class
End Namespace
