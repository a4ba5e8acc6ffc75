Namespace Global.App
    Public NotInheritable Class RegexFactory
        Public Shared Function CreateRegex(pattern) As System.Text.RegularExpressions.Regex
            ' Builds a new Regex on each call, with default options and no caching. An invalid
            ' pattern throws ArgumentException.
            Return New System.Text.RegularExpressions.Regex(CStr(pattern))
        End Function
        Public Shared Function GetPattern(pattern) As System.Text.RegularExpressions.Regex
            ' Returns the same result as CreateRegex.
            Return CreateRegex(pattern)
        End Function
    End Class
End Namespace
