Namespace Global.App
    Public NotInheritable Class CellTagSetter
        ''' <summary>
        ''' SetTag and Apply both store the value in the cell's Tag.
        ''' </summary>
        Public Shared Sub SetTag(cell As Object, value As Object)
            cell.Tag = value
        End Sub
        Public Shared Sub Apply(cell As Object, value As Object)
            cell.Tag = value
        End Sub
    End Class
End Namespace
