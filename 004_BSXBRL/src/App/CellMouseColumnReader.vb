Namespace Global.App
    Public NotInheritable Class CellMouseColumnReader
        ''' <summary>
        ''' GetY and Read both return the Y coordinate, converted to Integer.
        ''' </summary>
        Public Shared Function GetY(e) As Integer
            Return e.Y
        End Function
        Public Shared Function Read(e) As Integer
            Return e.Y
        End Function
        ''' <summary>
        ''' Reads ColumnIndex from the same event arguments.
        ''' </summary>
        Public Shared Function GetColumnIndex(e) As Integer
            Return e.ColumnIndex
        End Function
    End Class
End Namespace
