Namespace Global.App
    Public NotInheritable Class GridClearer
        Public Shared Sub Clear(rows)
            ' Removes every row from the collection passed in; the caller supplies Rows, not the
            ' grid.
            rows.Clear()
        End Sub
    End Class
End Namespace
