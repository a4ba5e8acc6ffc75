' The pattern may be given as text or as a Regex; its ToString gives the pattern text either way.
Namespace Global.App
    Public NotInheritable Class StringOps
        Public Shared Function IsMatch(pattern As Object, value As Object) As Boolean
            Return System.Text.RegularExpressions.Regex.IsMatch(CStr(value), pattern.ToString())
        End Function
        Public Shared Function Match(pattern As Object, value As Object) As Boolean
            Return System.Text.RegularExpressions.Regex.IsMatch(CStr(value), pattern.ToString())
        End Function
    End Class
End Namespace
