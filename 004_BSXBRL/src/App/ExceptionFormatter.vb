Namespace Global.App
    Public NotInheritable Class ExceptionFormatter
        ''' <summary>
        ''' Returns only ex.Message, without the stack trace or any inner exceptions.
        ''' </summary>
        Public Shared Function FormatMessage(ex) As String
            Return ex.Message
        End Function
    End Class
End Namespace
