Namespace Global.App
    Public NotInheritable Class CharToString
        ''' <summary>
        ''' All three methods convert with CStr, so a Char becomes a one-character string.
        ''' </summary>
        Public Shared Function Convert(c) As String
            Return CStr(c)
        End Function
        Public Shared Function FromChar(c) As String
            Return CStr(c)
        End Function
        Public Shared Function ToText(c) As String
            Return CStr(c)
        End Function
    End Class
End Namespace
