Namespace Global.App
    Public NotInheritable Class GridPositionReader
        ''' <summary>
        ''' Both functions read the position late-bound. The column comes from Col, not Column, and
        ''' each value is converted to Integer.
        ''' </summary>
        Public Shared Function GetColumn(position As Object) As Integer
            Return position.Col
        End Function
        Public Shared Function GetRow(position As Object) As Integer
            Return position.Row
        End Function
    End Class
End Namespace
