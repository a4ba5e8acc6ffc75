Namespace Global.App
    Public NotInheritable Class IndexedItemRemover
        ''' <summary>
        ''' Removing shifts every later element down by one index, so a loop that removes by index
        ''' must run from the end backwards.
        ''' </summary>
        Public Shared Sub RemoveAt(items As Object, index As Object)
            items.RemoveAt(index)
        End Sub
    End Class
End Namespace
