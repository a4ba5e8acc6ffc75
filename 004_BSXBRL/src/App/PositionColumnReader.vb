Namespace Global.App
    Public NotInheritable Class PositionColumnReader
        Public Shared Function GetCol(position As Object) As Integer
            ' Late-bound read of the position's Col, as Integer.
            Return position.Col
        End Function
    End Class
End Namespace
