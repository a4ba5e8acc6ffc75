Namespace Global.App
    Public NotInheritable Class ValueConverter
        ''' <summary>
        ''' CStr formats numbers with the current culture, and Nothing stays Nothing.
        ''' </summary>
        Public Shared Function Convert(o) As String
            Return CStr(o)
        End Function
    End Class
End Namespace
