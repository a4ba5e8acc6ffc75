Namespace Global.App
    Public NotInheritable Class CellReadOnlySetter
        ''' <summary>
        ''' Writes the Boolean straight to IsReadOnly on the cell.
        ''' </summary>
        Public Shared Sub SetReadOnly(cell As Object, value As Boolean)
            cell.IsReadOnly = value
        End Sub
    End Class
End Namespace
