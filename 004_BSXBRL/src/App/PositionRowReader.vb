Namespace Global.App
    Public NotInheritable Class PositionRowReader
        Public Shared Function GetRow(position As Object) As Integer
            ' Late-bound read of the position's Row, as Integer.
            Return position.Row
        End Function
    End Class
End Namespace
