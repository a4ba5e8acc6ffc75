Namespace Global.App
    Public NotInheritable Class IndexedItemWriter
        ''' <summary>
        ''' Assignment through the default indexer replaces an existing slot. For a .NET list it
        ''' does not append, so the index must already exist.
        ''' </summary>
        Public Shared Sub SetItem(list As Object, index As Object, value As Object)
            list(index) = value
        End Sub
    End Class
End Namespace
