Namespace Global.App
    Public NotInheritable Class PanelCollapser
        Public Shared Sub SetCollapsed(split, value)
            ' Sets Panel2Collapsed, which PanelCollapsedReader never reads.
            split.Panel2Collapsed = value
        End Sub
    End Class
End Namespace
