Namespace Global.App
    Public NotInheritable Class PrefixMatcher
        Public Shared Function StartsWith(text, prefix, comparison) As Boolean
            ' comparison must convert to StringComparison. For example, OrdinalIgnoreCase lets
            ' "ABC" match the prefix "ab".
            Return CStr(text).StartsWith(CStr(prefix), CType(comparison, StringComparison))
        End Function
    End Class
End Namespace
