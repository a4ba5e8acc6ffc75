Namespace Global.App
    Public NotInheritable Class ListItemRemover
        Public Shared Sub RemoveAt(list As Object, index As Object)
            ' Later elements shift down by one after removal.
            list.RemoveAt(index)
        End Sub
    End Class
End Namespace
