Namespace Global.App
    Public NotInheritable Class SelectedCountGetter
        ''' <summary>
        ''' Counts the cells of the row that is passed in; GetIndex below reads a column's Index.
        ''' </summary>
        Public Shared Function GetCount(row As Object) As Integer
            Return row.Cells.Count
        End Function
        Public Shared Function GetIndex(column As Object) As Integer
            Return column.Index
        End Function
    End Class
End Namespace
