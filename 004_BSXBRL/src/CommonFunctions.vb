''' <summary>Frm_CstmTaggingWord.7.vb: field values read null-safe and text quoted for a row filter.</summary>
Public NotInheritable Class CommonFunctions
    Public Shared Function TrimStr(ByVal value As Object) As String
        Return cleanstg(value)
    End Function
    Public Shared Function CheckNullStr(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return value.ToString()
    End Function
    Public Shared Function CheckNullInt32(ByVal value As Object) As Integer
        If value Is Nothing OrElse IsDBNull(value) OrElse Not IsNumeric(value) Then Return 0
        Return CInt(value)
    End Function
    Public Shared Function CheckNullDble(ByVal value As Object) As Double
        If value Is Nothing OrElse IsDBNull(value) OrElse Not IsNumeric(value) Then Return 0
        Return CDbl(value)
    End Function
    ''' <summary>The text in single quotes, its own quotes doubled.</summary>
    Public Shared Function SingleQuoteString(ByVal value As String) As String
        Return "'" & If(value, "").Replace("'", "''") & "'"
    End Function
End Class
