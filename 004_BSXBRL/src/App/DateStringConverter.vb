Namespace Global.App
    Public NotInheritable Class DateStringConverter
        Public Shared Function ToText(d) As String
            ' CStr uses the current culture's short date. A time of exactly midnight is left out
            ' of the text.
            Return CStr(d)
        End Function
    End Class
End Namespace
