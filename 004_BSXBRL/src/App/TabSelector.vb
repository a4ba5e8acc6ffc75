Namespace Global.App
    ''' <summary>
    ''' Selects the tab at the given index by setting SelectedIndex.
    ''' </summary>
    Public NotInheritable Class TabSelector
        Public Shared Sub SelectTab(tabs, index)
            tabs.SelectedIndex = index
        End Sub
    End Class
End Namespace
