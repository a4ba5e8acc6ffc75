Namespace Global.App
    Public NotInheritable Class PatternMatchFinder
        Public Shared Function Match(value As Object, pattern As Object) As System.Text.RegularExpressions.Match
            ' Returns the first match. A failed search returns a Match whose Success is False, not
            ' Nothing.
            Return System.Text.RegularExpressions.Regex.Match(CStr(value), CStr(pattern))
        End Function
    End Class
End Namespace
