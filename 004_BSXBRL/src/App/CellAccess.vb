Namespace Global.App
    Public NotInheritable Class CellAccess
        ''' <summary>
        ''' Indexes items with the object's default indexer, resolved at run time.
        ''' </summary>
        Public Shared Function GetSubItem(items, index)
            Return items(index)
        End Function
    End Class
End Namespace
