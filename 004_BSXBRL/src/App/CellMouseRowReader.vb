Namespace Global.App
    Public NotInheritable Class CellMouseRowReader
        ''' <summary>
        ''' GetX and Read both return the X coordinate, converted to Integer.
        ''' </summary>
        Public Shared Function GetX(e) As Integer
            Return e.X
        End Function
        Public Shared Function Read(e) As Integer
            Return e.X
        End Function
        ''' <summary>
        ''' Reads RowIndex from the event arguments.
        ''' </summary>
        Public Shared Function GetRowIndex(e) As Integer
            Return e.RowIndex
        End Function
    End Class
End Namespace
