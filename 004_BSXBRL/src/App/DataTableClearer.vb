Namespace Global.App
    Public NotInheritable Class DataTableClearer
        Public Shared Sub Clear(rows)
            ' Late-bound Clear on a row collection; the columns are kept.
            rows.Clear()
        End Sub
        Public Shared Sub ClearRows(rows)
            ' Same as Clear.
            rows.Clear()
        End Sub
    End Class
End Namespace
