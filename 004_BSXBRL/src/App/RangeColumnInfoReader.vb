Namespace Global.App
    ''' <summary>
    ''' Resolve, GetColumn and GetColumnIndex all read Column, and each converts the result to
    ''' Integer at run time.
    ''' </summary>
    Public NotInheritable Class RangeColumnInfoReader
        Public Shared Function Resolve(range) As Integer
            Return range.Column
        End Function
        Public Shared Function GetColumn(range) As Integer
            Return range.Column
        End Function
        ''' <summary>
        ''' This reads Row, even though the class is named for columns.
        ''' </summary>
        Public Shared Function GetRow(range) As Integer
            Return range.Row
        End Function
        Public Shared Function GetColumnIndex(range) As Integer
            Return range.Column
        End Function
        ''' <summary>
        ''' Columns.Count counts the columns, while GetCount below reads the range's own Count.
        ''' </summary>
        Public Shared Function GetColumnCount(range) As Integer
            Return range.Columns.Count
        End Function
        Public Shared Function GetCount(range) As Integer
            Return range.Count
        End Function
    End Class
End Namespace
