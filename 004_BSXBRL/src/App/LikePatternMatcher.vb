Namespace Global.App
    Public NotInheritable Class LikePatternMatcher
        Public Shared Function IsMatch(value As Object, pattern As Object) As Boolean
            ' Uses VB Like: "?" matches one character, "*" any run, and "#" one digit, so "A12"
            ' Like "A##" is True.
            Return CStr(value) Like CStr(pattern)
        End Function
    End Class
End Namespace
