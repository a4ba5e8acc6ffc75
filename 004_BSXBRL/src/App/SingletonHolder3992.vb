Namespace Global.App
    Public NotInheritable Class SingletonHolder3992
        Public Shared Function ColumnIndexOf(cell As Object) As Integer
            Return cell.ColumnIndex
        End Function
    End Class
End Namespace
