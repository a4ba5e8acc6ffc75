''' <summary>Null-safe reading of cell and row values as numbers and text.</summary>
Public NotInheritable Class Utils
    Public Shared Function CheckStr(ByVal value As Object) As String
        Return SessionState.ToStr(value)
    End Function
    Public Shared Function CheckDbl(ByVal value As Object) As Double
        Return Val(SessionState.ToStr(value))
    End Function
    Public Shared Function CheckDblStr(ByVal value As Object) As String
        Return CheckDbl(value).ToString()
    End Function
End Class
