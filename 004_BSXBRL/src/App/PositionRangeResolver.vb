' Builds the grid's range type (found next to the start position's type) from its two corner positions.
Namespace Global.App
    Public NotInheritable Class PositionRangeResolver
        ''' <summary>
        ''' GetRange, GetRangeAt, GetItem, Resolve and GetRangeByPosition are identical. Each
        ''' indexes ranges by position through its default property and returns the result untyped.
        ''' </summary>
        Public Shared Function GetRange(ranges As Object, position As Object) As Object
            Return ranges(position)
        End Function
        Public Shared Function GetRangeAt(ranges As Object, position As Object) As Object
            Return ranges(position)
        End Function
        Public Shared Function GetItem(ranges As Object, position As Object) As Object
            Return ranges(position)
        End Function
        Public Shared Function Resolve(ranges As Object, position As Object) As Object
            Return ranges(position)
        End Function
        Public Shared Function GetRangeByPosition(ranges As Object, position As Object) As Object
            Return ranges(position)
        End Function
        Public Shared Function CreateRange(startPosition As Object, endPosition As Object) As Object
            ' The two positions go to the range constructor in start-then-end order. If the type
            ' name is not found, the lookup yields Nothing and CreateInstance throws.
            Return Activator.CreateInstance(startPosition.GetType().Assembly.GetType("unvell.ReoGrid.RangePosition"), startPosition, endPosition)
        End Function
    End Class
End Namespace
