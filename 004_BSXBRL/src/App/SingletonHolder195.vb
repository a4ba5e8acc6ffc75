Namespace Global.App
    Public NotInheritable Class SingletonHolder195
        Public Shared Sub SetData(cell As Object, value As Object)
            cell.Data = value
        End Sub
        Public Shared Sub SetCellValue(cell As Object, value As Object)
            cell.Data = value
        End Sub
        Public Shared Sub wxz(cell As Object, value As Object)
            cell.Data = value
        End Sub
    End Class
End Namespace
