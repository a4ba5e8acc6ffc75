Module MyH
    ''' <summary>
    ''' The value as text; Nothing and DBNull give "".
    ''' </summary>
    Public Function ValToEmptyString(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function
End Module
