Namespace Global.App
    Public NotInheritable Class GroupAccessor
        Public Shared Function GetGroups(match)
            ' For a Regex Match, group 0 is the whole match and numbered groups follow it.
            Return match.Groups
        End Function
    End Class
End Namespace
