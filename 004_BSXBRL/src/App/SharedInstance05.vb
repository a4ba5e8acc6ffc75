Namespace Global.App
    Public NotInheritable Class SharedInstance05
        Public Shared Function GetRowIndex(cell As Object) As Integer
            Return cell.RowIndex
        End Function
        Public Shared Function GetIndex(cell As Object) As Integer
            Return cell.RowIndex
        End Function
        Public Shared Function GetColumnIndex(cell As Object) As Integer
            Return cell.ColumnIndex
        End Function
        Public Shared Function uaw(cell As Object) As Integer
            Return cell.ColumnIndex
        End Function
    End Class
End Namespace
