Namespace Global.App
    ''' <summary>
    ''' Tests for a substring with a case-sensitive InStr, so "Assets" contains "set" but not "Set".
    ''' </summary>
    Public NotInheritable Class StringMatcher
        Public Shared Function Contains(text As Object, part As Object) As Boolean
            Return InStr(CStr(text), CStr(part), CompareMethod.Binary) > 0
        End Function
    End Class
End Namespace
