Namespace Global.App
    Public NotInheritable Class ComInvoker
        ''' <summary>
        ''' Calls the two-argument Item indexer at run time, such as a row and column pair. The
        ''' member must exist on the object passed in, or the call throws.
        ''' </summary>
        Public Shared Function GetItem(collection, index, index2)
            Return collection.Item(index, index2)
        End Function
        ''' <summary>
        ''' Invoke and GetIndexedItem make the same Item(index, index2) call.
        ''' </summary>
        Public Shared Function Invoke(collection, index, index2)
            Return collection.Item(index, index2)
        End Function
        Public Shared Function GetIndexedItem(collection, index, index2)
            Return collection.Item(index, index2)
        End Function
    End Class
End Namespace
