Namespace Global.App
    Public NotInheritable Class BoolTextConverter
        Public Shared Function Reset(value As Boolean) As String
            Return CStr(value)
        End Function
        Public Shared Function ToText(value As Boolean) As String
            Return CStr(value)
        End Function
        Public Shared Function GetDefault(value As Boolean) As String
            Return CStr(value)
        End Function
    End Class
End Namespace
