Namespace Global.App
    Public NotInheritable Class RangeStartPositionGetter
        Public Shared Function GetStartPos(range As Object) As Object
            ' Performs the same StartPos read as RangeStartPosReader.GetStart.
            Return range.StartPos
        End Function
    End Class
End Namespace
