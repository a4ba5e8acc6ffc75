Namespace Global.App
    ''' <summary>
    ''' Splits the text on the given separators. With RemoveEmptyEntries, "a,,b" gives two parts
    ''' instead of three.
    ''' </summary>
    Public NotInheritable Class StringSplitter
        Public Shared Function Split(text As Object, separators As Object, options As StringSplitOptions) As String()
            Return CStr(text).Split(separators, options)
        End Function
    End Class
End Namespace
