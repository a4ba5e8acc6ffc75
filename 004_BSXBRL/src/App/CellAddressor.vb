Namespace Global.App
    Public NotInheritable Class CellAddressor
        ''' <summary>
        ''' Reads the cell's Address through late binding.
        ''' </summary>
        Public Shared Function GetAddress(cell)
            Return cell.Address
        End Function
        ''' <summary>
        ''' Reads Position instead of Address; the result keeps whatever type the cell returns.
        ''' </summary>
        Public Shared Function GetPosition(cell)
            Return cell.Position
        End Function
    End Class
End Namespace
