''' <summary>Null-safe conversions of row and tag values: text, whole number, number.</summary>
Public NotInheritable Class xThis
    Public Shared Function xStr(ByVal value As Object) As String
        Return SessionState.ToStr(value)
    End Function
    Public Shared Function xInt(ByVal value As Object) As Integer
        Return CInt(Int(Val(SessionState.ToStr(value))))
    End Function
    Public Shared Function xNumber(ByVal value As Object) As Double
        Return Val(SessionState.ToStr(value))
    End Function
End Class
