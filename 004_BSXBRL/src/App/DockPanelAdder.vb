Namespace Global.App
    Public NotInheritable Class DockPanelAdder
        Public Shared Sub Show(form, panel)
            ' Same late-bound Show(panel) call as DockContentShower.Show.
            form.Show(panel)
        End Sub
    End Class
End Namespace
