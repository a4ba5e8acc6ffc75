Namespace Global.App
    Public NotInheritable Class CellCollectionAccessor
        ''' <summary>
        ''' Returns the element at index using the collection's default indexer.
        ''' </summary>
        Public Shared Function GetCell(cells, index)
            Return cells(index)
        End Function
    End Class
End Namespace
