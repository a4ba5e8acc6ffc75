Namespace Global.App
    Public NotInheritable Class GroupValueReader
        Public Shared Function GetValue(group As Object) As String
            ' For a Regex group that did not take part in the match, Value is an empty string.
            Return group.Value
        End Function
    End Class
End Namespace
