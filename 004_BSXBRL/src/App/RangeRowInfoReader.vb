Namespace Global.App
    Public NotInheritable Class RangeRowInfoReader
        ''' <summary>
        ''' Read, GetRow and GetRowIndex all read Row, and each converts the result to Integer.
        ''' </summary>
        Public Shared Function Read(range) As Integer
            Return range.Row
        End Function
        Public Shared Function GetRow(range) As Integer
            Return range.Row
        End Function
        Public Shared Function GetRowIndex(range) As Integer
            Return range.Row
        End Function
        Public Shared Function GetColumn(range) As Integer
            ' Reads Column, even though the class is named for rows.
            Return range.Column
        End Function
        Public Shared Function GetRowCount(range) As Integer
            ' Counts rows through Rows.Count, not through the range's own Count.
            Return range.Rows.Count
        End Function
    End Class
End Namespace
