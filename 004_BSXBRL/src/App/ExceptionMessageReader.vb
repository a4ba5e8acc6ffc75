Namespace Global.App
    Public NotInheritable Class ExceptionMessageReader
        ''' <summary>
        ''' Returns only the exception's Message text, leaving out the stack trace.
        ''' </summary>
        Public Shared Function GetMessage(ex As Exception) As String
            Return ex.Message
        End Function
    End Class
End Namespace
