Namespace Global.App
    Public NotInheritable Class RowIndexer2
        ''' <summary>
        ''' Returns the Row member of the given cell, looked up when it is called.
        ''' </summary>
        Public Shared Function GetRow(cell) As Integer
            Return cell.Row
        End Function
    End Class
End Namespace
