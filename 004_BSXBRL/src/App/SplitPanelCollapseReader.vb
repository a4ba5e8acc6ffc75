Namespace Global.App
    ''' <summary>
    ''' Reports only whether the first panel is collapsed and doesn't read the second panel's state.
    ''' </summary>
    Public NotInheritable Class SplitPanelCollapseReader
        Public Shared Function IsCollapsed(splitContainer As Object) As Boolean
            Return splitContainer.Panel1Collapsed
        End Function
    End Class
End Namespace
