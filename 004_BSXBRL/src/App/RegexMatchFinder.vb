Namespace Global.App
    Public NotInheritable Class RegexMatchFinder
        Public Shared Function Matches(value As Object, pattern As Object) As System.Text.RegularExpressions.MatchCollection
            ' The shared Regex.Matches uses the regex cache. The returned collection is filled
            ' lazily as it is read.
            Return System.Text.RegularExpressions.Regex.Matches(CStr(value), CStr(pattern))
        End Function
    End Class
End Namespace
