Namespace Global.App
    Public NotInheritable Class RangeStartPositionReader
        Public Shared Function GetStartPosition(range)
            ' GetStartPosition, GetStart and GetPosition all return StartPos as Object, because no
            ' return type is declared.
            Return range.StartPos
        End Function
        Public Shared Function GetStart(range)
            Return range.StartPos
        End Function
        Public Shared Function GetPosition(range)
            ' Despite its name, this reads StartPos, not the Position member that
            ' RangePositionReader reads.
            Return range.StartPos
        End Function
    End Class
End Namespace
