Namespace Global.App
    Public NotInheritable Class ListViewSelectionReader
        Public Shared Function GetSelectedItems(listView As Object) As Object
            ' The selection is a live view, and it is empty when nothing is selected.
            Return listView.SelectedItems
        End Function
    End Class
End Namespace
