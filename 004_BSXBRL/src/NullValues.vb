''' <summary>
''' Turns database nulls and Nothing into the empty value the callers compare with.
''' </summary>
Module NullValues
    ''' <summary>
    ''' Nothing and DBNull give "". Any other value goes through CStr.
    ''' </summary>
    Public Function NvlString(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function

    ''' <summary>
    ''' Val reads the leading number of the text, so "12abc" gives 12 and "abc" gives 0. CInt then
    ''' rounds half to even, so "2.5" gives 2.
    ''' </summary>
    Public Function NvlInteger(ByVal value As Object) As Integer
        If value Is Nothing OrElse IsDBNull(value) Then Return 0
        Return CInt(Val(value))
    End Function

    Public Function NullToBlank(ByVal value As Object) As String
        Return NvlString(value)
    End Function

    Public Function NoString(ByVal value As Object) As String
        Return NvlString(value)
    End Function

    ''' <summary>
    ''' When no valueIfNull is given, a null becomes "", not 0.
    ''' </summary>
    Public Function Nz(ByVal value As Object, Optional ByVal valueIfNull As Object = "") As Object
        If value Is Nothing OrElse IsDBNull(value) Then Return valueIfNull
        Return value
    End Function

    Public Function NullNot(ByVal value As Object) As Object
        Return Nz(value)
    End Function
End Module
