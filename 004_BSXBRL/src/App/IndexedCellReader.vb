Namespace Global.App
    Public NotInheritable Class IndexedCellReader
        ''' <summary>
        ''' For an Excel range, cells(row, column) is 1-based and counts from the range's top-left
        ''' cell, so (1, 1) is that corner cell.
        ''' </summary>
        Public Shared Function GetCell(cells As Object, row As Object, column As Object) As Object
            Return cells(row, column)
        End Function
        ''' <summary>
        ''' Identical to GetCell. Callers may use either name with the same result.
        ''' </summary>
        Public Shared Function GetCellAt(cells As Object, row As Object, column As Object) As Object
            Return cells(row, column)
        End Function
    End Class
End Namespace
