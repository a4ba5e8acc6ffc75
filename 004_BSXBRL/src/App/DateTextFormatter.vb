Namespace Global.App
    Public NotInheritable Class DateTextFormatter
        Public Shared Function Format(value As Object, pattern As Object) As String
            ' Uses .NET format patterns, for example "yyyy/MM/dd" for a four-digit year and
            ' two-digit month and day.
            Return Strings.Format(value, CStr(pattern))
        End Function
        Public Shared Function FormatDate(value As Object, pattern As Object) As String
            ' Same as Format.
            Return Strings.Format(value, CStr(pattern))
        End Function
    End Class
End Namespace
