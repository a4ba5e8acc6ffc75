Namespace Global.App
    Public NotInheritable Class CellDataWriter
        ''' <summary>
        ''' Both methods write the Data property; SetCellValue also targets Data, not Value.
        ''' </summary>
        Public Shared Sub SetData(cell As Object, value As Object)
            cell.Data = value
        End Sub
        Public Shared Sub SetCellValue(cell As Object, value As Object)
            cell.Data = value
        End Sub
    End Class
End Namespace
