Namespace Global.App
    ''' <summary>
    ''' All six functions perform the same CStr conversion, so their results are identical. For
    ''' example, the Integer 5 gives "5", True gives "True", and a Double is formatted with the
    ''' current culture's decimal separator.
    ''' </summary>
    Public NotInheritable Class IndexBoxer
        Public Shared Function ToText(i) As String
            Return CStr(i)
        End Function
        Public Shared Function Box(i) As String
            Return CStr(i)
        End Function
        Public Shared Function FormatIndex(i) As String
            Return CStr(i)
        End Function
        Public Shared Function FormatValue(i) As String
            Return CStr(i)
        End Function
        Public Shared Function ToValue(i) As String
            Return CStr(i)
        End Function
        Public Shared Function Invoke(i) As String
            Return CStr(i)
        End Function
    End Class
End Namespace
