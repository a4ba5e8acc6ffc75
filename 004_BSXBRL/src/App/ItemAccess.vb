Namespace Global.App
    Public NotInheritable Class ItemAccess
        Public Shared Function GetSubItems(item)
            ' For a ListViewItem, SubItems(0) is the item's own text, so the first extra column is
            ' index 1.
            Return item.SubItems
        End Function
    End Class
End Namespace
