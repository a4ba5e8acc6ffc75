Namespace Global.App
    Public NotInheritable Class DebitEntryAdder
        Public Shared Sub Add(list As Object, item As Object)
            ' Late-bound Add into the list from DebitEntryListFactory.Create; the item must match
            ' its element type.
            list.Add(item)
        End Sub
    End Class
End Namespace
