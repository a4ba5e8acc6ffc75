Namespace Global.App
    Public NotInheritable Class DoubleBoxer
        Public Shared Function Box(d) As Object
            ' Returns the argument as Object, unchanged.
            Return d
        End Function
        Public Shared Function ToText(d) As String
            ' CStr uses the current culture with no thousands separators: 1234.5 gives "1234.5",
            ' or "1234,5" where the comma marks decimals.
            Return CStr(d)
        End Function
        Public Shared Function ToValue(d) As String
            ' Same as ToText.
            Return CStr(d)
        End Function
        Public Shared Function FormatAmount(d) As String
            ' Same as ToText.
            Return CStr(d)
        End Function
        Public Shared Function Format(d) As String
            ' Same as ToText.
            Return CStr(d)
        End Function
    End Class
End Namespace
