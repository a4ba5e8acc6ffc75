Namespace Global.App
    Public NotInheritable Class ValueTextConverter
        ''' <summary>
        ''' CDbl parses strings with the current culture and throws InvalidCastException on
        ''' non-numeric text, while Nothing gives 0.
        ''' </summary>
        Public Shared Function ToDouble(value As Object) As Double
            Return CDbl(value)
        End Function
        ''' <summary>
        ''' This member and the four after it make the same CStr call: Nothing stays Nothing, DBNull
        ''' throws, and True becomes "True".
        ''' </summary>
        Public Shared Function ConvertValue(value As Object) As String
            Return CStr(value)
        End Function
        Public Shared Function GetText(value As Object) As String
            Return CStr(value)
        End Function
        Public Shared Function AsText(value As Object) As String
            Return CStr(value)
        End Function
        Public Shared Function Convert(value As Object) As String
            Return CStr(value)
        End Function
        Public Shared Function ToText(value As Object) As String
            Return CStr(value)
        End Function
    End Class
End Namespace
