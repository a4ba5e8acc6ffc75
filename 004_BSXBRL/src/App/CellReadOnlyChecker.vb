Namespace Global.App
    Public NotInheritable Class CellReadOnlyChecker
        ''' <summary>
        ''' Converts the cell's IsReadOnly value to Boolean on return.
        ''' </summary>
        Public Shared Function IsLocked(cell As Object) As Boolean
            Return cell.IsReadOnly
        End Function
    End Class
End Namespace
