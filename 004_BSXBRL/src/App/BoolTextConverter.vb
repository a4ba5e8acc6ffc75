Namespace Global.App
    Public NotInheritable Class BoolTextConverter
        Public Shared Function ToText(value As Boolean) As String
            ' CStr gives "True" or "False", never "1" or "0".
            Return CStr(value)
        End Function
    End Class
End Namespace
