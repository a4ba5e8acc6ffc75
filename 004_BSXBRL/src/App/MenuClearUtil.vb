Namespace Global.App
    Public NotInheritable Class MenuClearUtil
        Public Shared Sub Clear(items)
            ' Removes every item from the collection.
            items.Clear()
        End Sub
    End Class
End Namespace
