Namespace Global.App
    ''' <summary>The sub-items of a list item.</summary>
    Public NotInheritable Class SubItemsReader
        Public Shared Function GetSubItems(item)
            Return item.SubItems
        End Function
    End Class
End Namespace
