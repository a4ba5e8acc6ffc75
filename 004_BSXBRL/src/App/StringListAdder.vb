Namespace Global.App
    ''' <summary>
    ''' AddItem and Add both pass the item to the list's Add, which is resolved at run time.
    ''' </summary>
    Public NotInheritable Class StringListAdder
        Public Shared Sub AddItem(list As Object, item As Object)
            list.Add(item)
        End Sub
        Public Shared Sub Add(list As Object, item As Object)
            list.Add(item)
        End Sub
    End Class
End Namespace
