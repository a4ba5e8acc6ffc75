Namespace Global.App
    ''' <summary>
    ''' Converts with CStr, which formats numbers by the current culture, so 2.5 can come out as
    ''' "2,5" in some locales.
    ''' </summary>
    Public NotInheritable Class IndexFormatter
        Public Shared Function ToText(i) As String
            Return CStr(i)
        End Function
    End Class
End Namespace
