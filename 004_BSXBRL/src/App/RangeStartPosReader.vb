Namespace Global.App
    Public NotInheritable Class RangeStartPosReader
        Public Shared Function GetStart(range As Object) As Object
            ' Reads StartPos, the same member that RangeCornerReader.GetStart reads.
            Return range.StartPos
        End Function
    End Class
End Namespace
