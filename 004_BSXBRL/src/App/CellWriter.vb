Namespace Global.App
    Public NotInheritable Class CellWriter
        ''' <summary>
        ''' Assigns Value on the cell, resolved at run time.
        ''' </summary>
        Public Shared Sub SetValue(cell, value)
            cell.Value = value
        End Sub
    End Class
End Namespace
