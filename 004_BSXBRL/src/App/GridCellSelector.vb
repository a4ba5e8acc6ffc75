Namespace Global.App
    Public NotInheritable Class GridCellSelector
        ''' <summary>
        ''' Selects exactly one cell by passing a one-row, one-column size to SelectRange. Arguments
        ''' are row then column, the opposite order from GridCellLocator.
        ''' </summary>
        Public Shared Sub Apply(worksheet As Object, row As Object, column As Object)
            worksheet.SelectRange(row, column, 1, 1)
        End Sub
        Public Shared Sub SelectCell(worksheet As Object, row As Object, column As Object)
            worksheet.SelectRange(row, column, 1, 1)
        End Sub
    End Class
End Namespace
