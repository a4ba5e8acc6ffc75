Namespace Global.App
    Public NotInheritable Class ComboItemsClearer
        ''' <summary>
        ''' Calls Clear() on the collection passed in at run time; Clear does the same.
        ''' </summary>
        Public Shared Sub ClearItems(items)
            items.Clear()
        End Sub
        Public Shared Sub Clear(items)
            items.Clear()
        End Sub
    End Class
End Namespace
