Namespace Global.App
    Public NotInheritable Class RowIndexReader
        ''' <summary>
        ''' Returns the Row member of the given position, looked up at run time.
        ''' </summary>
        Public Shared Function GetRow(position) As Integer
            Return position.Row
        End Function
    End Class
End Namespace
