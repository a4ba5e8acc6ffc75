''' <summary>Conversions of cell and row values, text comparison and decoding, called by bare name.</summary>
Module TextValues
    Public Function zVal(ByVal value As Object) As Double
        Return Val(SessionState.ToStr(value))
    End Function
    Public Function zc(ByVal value As Object) As String
        Return SessionState.ToStr(value)
    End Function
    Public Function XRBRL(ByVal value As Object) As String
        Return SessionState.ToStr(value)
    End Function
    Public Function zError(ByVal ex As Exception) As String
        Return ex.StackTrace
    End Function
    Public Function SimilarTexts(ByVal a As String, ByVal b As String) As Boolean
        Return String.Equals(Trim(a), Trim(b), StringComparison.OrdinalIgnoreCase)
    End Function
    Public Function URLDecode(ByVal value As Object) As String
        Return Net.WebUtility.UrlDecode(SessionState.ToStr(value))
    End Function
    ''' <summary>The namespace prefix of a prefixed element id ("prefix_Name"), or "" when it has none.</summary>
    Public Function str_EntityPrefix(ByVal elementId As Object) As String
        Dim s As String = SessionState.ToStr(elementId)
        Dim i As Integer = s.LastIndexOf("_"c)
        Return If(i < 0, "", s.Substring(0, i))
    End Function
End Module
