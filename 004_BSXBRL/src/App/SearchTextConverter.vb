Namespace Global.App
    Public NotInheritable Class SearchTextConverter
        ''' <summary>
        ''' Converts with CStr, so numbers and dates are formatted in the current culture.
        ''' </summary>
        Public Shared Function ToText(value As Object) As String
            Return CStr(value)
        End Function
    End Class
End Namespace
