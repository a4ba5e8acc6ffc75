Namespace Global.App
    Public NotInheritable Class CodeIndexer
        ''' <summary>
        ''' AddItem and Add return the collection's Add result as Integer, such as the new item's
        ''' index for an ArrayList or a ListBox item collection.
        ''' </summary>
        Public Shared Function AddItem(items, item) As Integer
            Return items.Add(item)
        End Function
        Public Shared Function Add(items, item) As Integer
            Return items.Add(item)
        End Function
        ''' <summary>
        ''' IndexOf, FindIndex and FindString all call IndexOf, an exact match rather than a prefix
        ''' search.
        ''' </summary>
        Public Shared Function IndexOf(items, item) As Integer
            Return items.IndexOf(item)
        End Function
        Public Shared Function FindIndex(items, item) As Integer
            Return items.IndexOf(item)
        End Function
        Public Shared Function FindString(items, item) As Integer
            Return items.IndexOf(item)
        End Function
    End Class
End Namespace
