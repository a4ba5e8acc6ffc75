Namespace Global.App
    Public NotInheritable Class ListItemIndexer
        ''' <summary>
        ''' The indexer result is narrowed to ListViewItem, and any other type throws
        ''' InvalidCastException.
        ''' </summary>
        Public Shared Function GetItem(items, index) As ListViewItem
            Return items(index)
        End Function
    End Class
End Namespace
