Namespace Global.App
    Public NotInheritable Class DropDownItemsAccessor
        ''' <summary>
        ''' Returns the item's DropDownItems collection, looked up late-bound at run time.
        ''' </summary>
        Public Shared Function GetItems(item)
            Return item.DropDownItems
        End Function
    End Class
End Namespace
