Namespace Global.App
    Public NotInheritable Class ListClearer
        ''' <summary>
        ''' Clear and ClearItems are identical. Each empties the collection without changing its
        ''' identity.
        ''' </summary>
        Public Shared Sub Clear(list)
            list.Clear()
        End Sub
        Public Shared Sub ClearItems(list)
            list.Clear()
        End Sub
    End Class
End Namespace
