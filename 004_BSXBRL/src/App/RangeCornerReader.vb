Namespace Global.App
    Public NotInheritable Class RangeCornerReader
        ''' <summary>
        ''' GetEndPosition and GetEnd both read EndPos, and each returns it untyped.
        ''' </summary>
        Public Shared Function GetEndPosition(range As Object) As Object
            Return range.EndPos
        End Function
        Public Shared Function GetEnd(range As Object) As Object
            Return range.EndPos
        End Function
        ''' <summary>
        ''' Reads StartPos, the corner opposite EndPos.
        ''' </summary>
        Public Shared Function GetStart(range As Object) As Object
            Return range.StartPos
        End Function
    End Class
End Namespace
