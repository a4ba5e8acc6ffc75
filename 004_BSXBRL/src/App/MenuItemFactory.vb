Namespace Global.App
    Public NotInheritable Class MenuItemFactory
        Public Shared Function Create() As ToolStripMenuItem
            ' Returns a new, empty menu item each time.
            Return New ToolStripMenuItem()
        End Function
    End Class
End Namespace
