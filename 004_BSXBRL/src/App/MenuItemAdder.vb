Namespace Global.App
    Public NotInheritable Class MenuItemAdder
        Public Shared Function AddItem(items, text, image, onClick) As ToolStripItem
            ' The collection's owner picks the new item's type, for example a menu item under a
            ' menu.
            Return items.Add(text, image, onClick)
        End Function
    End Class
End Namespace
