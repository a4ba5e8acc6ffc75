Namespace Global.App
    Public NotInheritable Class Checks
        ''' <summary>
        ''' Both arguments go through CStr, then String.Contains makes an ordinal, case-sensitive
        ''' test, e.g. "Abc" contains "bc" but not "BC".
        ''' </summary>
        Public Shared Function IsMatch(text, part) As Boolean
            Return CStr(text).Contains(CStr(part))
        End Function
        ''' <summary>
        ''' Matches, Contains and ContainsText all delegate to IsMatch, so a change to IsMatch
        ''' changes all four.
        ''' </summary>
        Public Shared Function Matches(text, part) As Boolean
            Return IsMatch(text, part)
        End Function
        Public Shared Function Contains(text, part) As Boolean
            Return IsMatch(text, part)
        End Function
        Public Shared Function ContainsText(text, part) As Boolean
            Return IsMatch(text, part)
        End Function
    End Class
End Namespace
