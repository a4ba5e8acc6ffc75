Namespace Global.App
    ''' <summary>
    ''' Returns True when the value converts to Nothing or an empty string, and False for whitespace
    ''' alone.
    ''' </summary>
    Public NotInheritable Class StringChecker
        Public Shared Function IsEmpty(text As Object) As Boolean
            Return String.IsNullOrEmpty(CStr(text))
        End Function
    End Class
End Namespace
