Namespace Global.App
    Public NotInheritable Class ListItemAdder
        ''' <summary>
        ''' Appends at the end, so the new item's index equals the previous Count.
        ''' </summary>
        Public Shared Sub AddItem(list As Object, item As Object)
            list.Add(item)
        End Sub
    End Class
End Namespace
