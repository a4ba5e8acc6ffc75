Namespace Global.App
    ''' <summary>
    ''' All four methods do the same late-bound default-index read.
    ''' </summary>
    Public NotInheritable Class IndexedItemReader
        ''' <summary>
        ''' The index base and the out-of-range behaviour come from the passed collection: 0-based
        ''' for .NET lists, often 1-based for Excel objects.
        ''' </summary>
        Public Shared Function GetItem(list As Object, index As Object) As Object
            Return list(index)
        End Function
        Public Shared Function Item(list As Object, index As Object) As Object
            Return list(index)
        End Function
        Public Shared Function ItemAt(list As Object, index As Object) As Object
            Return list(index)
        End Function
        ''' <summary>
        ''' Same lookup as GetItem. The separate name only labels the argument as item data.
        ''' </summary>
        Public Shared Function GetItemData(itemData As Object, index As Object) As Object
            Return itemData(index)
        End Function
    End Class
End Namespace
