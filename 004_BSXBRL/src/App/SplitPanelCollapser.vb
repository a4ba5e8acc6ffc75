Namespace Global.App
    ''' <summary>
    ''' Collapses or restores only the first panel, through the late-bound Panel1Collapsed property.
    ''' </summary>
    Public NotInheritable Class SplitPanelCollapser
        Public Shared Sub SetCollapsed(splitContainer As Object, collapsed As Boolean)
            splitContainer.Panel1Collapsed = collapsed
        End Sub
    End Class
End Namespace
