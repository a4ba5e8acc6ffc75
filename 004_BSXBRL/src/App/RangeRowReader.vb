Namespace Global.App
    Public NotInheritable Class RangeRowReader
        ''' <summary>
        ''' GetEndRow reads EndRow and GetRow reads Row, so both ends of the range are available.
        ''' Each is converted to Integer.
        ''' </summary>
        Public Shared Function GetEndRow(range As Object) As Integer
            Return range.EndRow
        End Function
        Public Shared Function GetRow(range As Object) As Integer
            Return range.Row
        End Function
    End Class
End Namespace
