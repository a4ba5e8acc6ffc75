Namespace Global.App
    Public NotInheritable Class PositionCellReader
        Public Shared Function GetCell(cells As Object, position As Object) As Object
            ' Indexes cells by position through its default property.
            Return cells(position)
        End Function
    End Class
End Namespace
