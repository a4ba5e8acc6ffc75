Namespace Global.App
    ''' <summary>
    ''' Returns the text from a zero-based start, so "Assets" from 2 gives "sets".
    ''' </summary>
    Public NotInheritable Class StringSlicer
        Public Shared Function Substring(text As Object, start As Object) As String
            Return CStr(text).Substring(start)
        End Function
    End Class
End Namespace
