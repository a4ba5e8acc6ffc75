Namespace Global.App
    Public NotInheritable Class RangeEndColumnReader
        ''' <summary>
        ''' Both methods read EndCol, so GetColumn here returns the end column, not the Column that
        ''' other readers return.
        ''' </summary>
        Public Shared Function GetEndColumn(range As Object) As Integer
            Return range.EndCol
        End Function
        Public Shared Function GetColumn(range As Object) As Integer
            Return range.EndCol
        End Function
    End Class
End Namespace
