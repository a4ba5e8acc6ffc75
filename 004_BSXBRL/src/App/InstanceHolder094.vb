Namespace Global.App
    Public NotInheritable Class InstanceHolder094
        Public Shared Sub SelectTab(tabs, index)
            tabs.SelectedIndex = index
        End Sub
    End Class
End Namespace
