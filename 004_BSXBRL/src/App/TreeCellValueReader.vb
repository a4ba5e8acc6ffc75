Namespace Global.App
    Public NotInheritable Class TreeCellValueReader
        Public Shared Function ReadValue(cell As Object) As Object
            ' Returns the cell's Value as Object, with no conversion.
            Return cell.Value
        End Function
    End Class
End Namespace
