Namespace Global.App
    ''' <summary>
    ''' All eight methods perform the same CStr conversion, so any of them can replace another.
    ''' Under Visual Basic rules, True becomes "True", 42 becomes "42", and Nothing stays Nothing
    ''' instead of becoming an empty string. ToPattern and AsKey neither escape nor normalise, so
    ''' the text is used exactly as converted.
    ''' </summary>
    Public NotInheritable Class StringConverter2
        Public Shared Function AsString(value As Object) As String
            Return CStr(value)
        End Function
        Public Shared Function AsText(value As Object) As String
            Return CStr(value)
        End Function
        Public Shared Function ToPattern(value As Object) As String
            Return CStr(value)
        End Function
        Public Shared Function ConvertText(value As Object) As String
            Return CStr(value)
        End Function
        Public Shared Function AsKey(value As Object) As String
            Return CStr(value)
        End Function
        Public Shared Function FromString(value As Object) As String
            Return CStr(value)
        End Function
        Public Shared Function ToText(value As Object) As String
            Return CStr(value)
        End Function
        Public Shared Function FromText(value As Object) As String
            Return CStr(value)
        End Function
    End Class
End Namespace
