Namespace Global.App
    ''' <summary>
    ''' GetRange and CreateRange are identical. Each indexes the ranges object's default member with
    ''' the start and end positions, resolved at run time, and returns whatever that member yields.
    ''' </summary>
    Public NotInheritable Class SpanRangeResolver
        Public Shared Function GetRange(ranges As Object, startPosition As Object, endPosition As Object) As Object
            Return ranges(startPosition, endPosition)
        End Function
        Public Shared Function CreateRange(ranges As Object, startPosition As Object, endPosition As Object) As Object
            Return ranges(startPosition, endPosition)
        End Function
    End Class
End Namespace
