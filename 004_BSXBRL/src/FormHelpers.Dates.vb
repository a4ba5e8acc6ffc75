Partial Public Module FormHelpers
    ''' <summary>True when the value holds a date, as CheckDate of a picker is when its box is ticked.</summary>
    Public Function CheckDate(ByVal value As Date) As Boolean
        Return value <> Date.MinValue
    End Function
End Module
