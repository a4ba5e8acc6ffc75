Namespace Global.App
    Public NotInheritable Class DoubleFormatter
        Public Shared Function ToText(d) As String
            ' Five text methods return CStr under the current culture, for example 1234.5 as
            ' "1234.5".
            Return CStr(d)
        End Function
        Public Shared Function Format(d) As String
            ' Same as ToText.
            Return CStr(d)
        End Function
        Public Shared Function FormatValue(d) As String
            ' Same as ToText.
            Return CStr(d)
        End Function
        Public Shared Function ToAmount(d) As String
            ' Same as ToText.
            Return CStr(d)
        End Function
        Public Shared Function FormatAmount(d) As String
            ' Same as ToText.
            Return CStr(d)
        End Function
        Public Shared Function Round(d) As Double
            ' Math.Round rounds halves to even: 2.5 gives 2 and 3.5 gives 4.
            Return Math.Round(CDbl(d))
        End Function
    End Class
End Namespace
