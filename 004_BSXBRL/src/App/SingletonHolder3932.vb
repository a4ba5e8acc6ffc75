Namespace Global.App
    Public NotInheritable Class SingletonHolder3932
        Public Shared Function RowIndexOf(cell As Object) As Integer
            Return cell.RowIndex
        End Function
    End Class
End Namespace
