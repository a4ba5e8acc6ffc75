Namespace Global.App
    ''' <summary>
    ''' All six members return the same trimmed text whatever their names, so GetPath, Resolve and
    ''' ToPath do no path handling beyond the trim.
    ''' </summary>
    Public NotInheritable Class TextTrimmer
        ''' <summary>
        ''' Only spaces at each end are removed, so tabs and line breaks stay, and Nothing gives an
        ''' empty string.
        ''' </summary>
        Public Shared Function Trim(text As Object) As String
            Return Strings.Trim(CStr(text))
        End Function
        Public Shared Function GetPath(text As Object) As String
            Return Strings.Trim(CStr(text))
        End Function
        Public Shared Function Resolve(text As Object) As String
            Return Strings.Trim(CStr(text))
        End Function
        Public Shared Function TrimText(text As Object) As String
            Return Strings.Trim(CStr(text))
        End Function
        Public Shared Function ToText(text As Object) As String
            Return Strings.Trim(CStr(text))
        End Function
        Public Shared Function ToPath(text As Object) As String
            Return Strings.Trim(CStr(text))
        End Function
    End Class
End Namespace
