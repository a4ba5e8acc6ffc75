Namespace Global.App
    Public NotInheritable Class LineJoiner
        Public Shared Function JoinLines(separator As Object, lines As Object) As String
            ' The separator is converted to a string before joining the lines.
            Return String.Join(CStr(separator), lines)
        End Function
    End Class
End Namespace
