Namespace Global.App
    Public NotInheritable Class GridRowCountSetter
        Public Shared Sub SetRowCount(grid As Object, rowCount As Object)
            ' Changes the row count of the current worksheet only; other sheets keep theirs.
            grid.CurrentWorksheet.RowCount = rowCount
        End Sub
    End Class
End Namespace
