Namespace Global.App
    Public NotInheritable Class RangeStartReader
        Public Shared Function GetStartRow(range) As Integer
            ' Reads Row and converts it to Integer.
            Return range.Row
        End Function
        Public Shared Function GetColumn(range) As Integer
            ' Reads Col, not the Column that the other column readers use, so the range must
            ' expose a Col member.
            Return range.Col
        End Function
    End Class
End Namespace
