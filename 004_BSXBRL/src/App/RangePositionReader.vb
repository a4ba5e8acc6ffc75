Namespace Global.App
    Public NotInheritable Class RangePositionReader
        Public Shared Function GetPosition(range As Object) As Object
            ' Reads Position, which is not the StartPos member that the start-position helpers
            ' read.
            Return range.Position
        End Function
    End Class
End Namespace
