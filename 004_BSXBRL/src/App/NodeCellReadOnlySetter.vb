Namespace Global.App
    Public NotInheritable Class NodeCellReadOnlySetter
        ''' <summary>
        ''' SetFlag, SetReadOnly and SetCellState are identical. Each sets the cell's ReadOnly flag
        ''' by late binding, with True locking the cell against edits.
        ''' </summary>
        Public Shared Sub SetFlag(cell As Object, value As Boolean)
            cell.ReadOnly = value
        End Sub
        Public Shared Sub SetReadOnly(cell As Object, value As Boolean)
            cell.ReadOnly = value
        End Sub
        Public Shared Sub SetCellState(cell As Object, value As Boolean)
            cell.ReadOnly = value
        End Sub
    End Class
End Namespace
