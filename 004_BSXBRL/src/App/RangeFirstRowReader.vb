Namespace Global.App
    Public NotInheritable Class RangeFirstRowReader
        ''' <summary>
        ''' Reads Row and converts it to Integer. A value that cannot be converted throws
        ''' InvalidCastException.
        ''' </summary>
        Public Shared Function GetFirstRow(range As Object) As Integer
            Return range.Row
        End Function
    End Class
End Namespace
