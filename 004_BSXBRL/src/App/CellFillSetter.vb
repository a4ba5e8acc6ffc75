Namespace Global.App
    Public NotInheritable Class CellFillSetter
        ''' <summary>
        ''' Writes FillColor on the cell; SetColor below performs the same assignment.
        ''' </summary>
        Public Shared Sub SetFillColor(cell As Object, color As Object)
            cell.FillColor = color
        End Sub
        Public Shared Sub SetColor(cell As Object, color As Object)
            cell.FillColor = color
        End Sub
    End Class
End Namespace
