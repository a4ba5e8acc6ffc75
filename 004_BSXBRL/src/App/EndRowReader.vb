Namespace Global.App
    Public NotInheritable Class EndRowReader
        ''' <summary>
        ''' GetLastRow and GetEndRow both return the range's EndRow, converted to Integer at run
        ''' time.
        ''' </summary>
        Public Shared Function GetLastRow(range As Object) As Integer
            Return range.EndRow
        End Function
        Public Shared Function GetEndRow(range As Object) As Integer
            Return range.EndRow
        End Function
    End Class
End Namespace
