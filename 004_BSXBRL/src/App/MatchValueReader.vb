Namespace Global.App
    Public NotInheritable Class MatchValueReader
        Public Shared Function GetValue(match) As String
            ' The value is "" when the match did not succeed.
            Return match.Value
        End Function
    End Class
End Namespace
