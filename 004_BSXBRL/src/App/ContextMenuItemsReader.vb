Namespace Global.App
    Public NotInheritable Class ContextMenuItemsReader
        ''' <summary>
        ''' Returns the menu's Items, converted to ToolStripItemCollection at run time.
        ''' </summary>
        Public Shared Function GetItems(menu) As ToolStripItemCollection
            Return menu.Items
        End Function
    End Class
End Namespace
