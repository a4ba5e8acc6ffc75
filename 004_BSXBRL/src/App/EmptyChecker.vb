Namespace Global.App
    Public NotInheritable Class EmptyChecker
        ''' <summary>
        ''' CStr turns Nothing into Nothing, which VB compares equal to "", so IsEmpty(Nothing) is
        ''' True and IsEmpty(0) is False.
        ''' </summary>
        Public Shared Function IsEmpty(o) As Boolean
            Return CStr(o) = ""
        End Function
        Public Shared Function IsSet(o) As Boolean
            Return CStr(o) <> ""
        End Function
    End Class
End Namespace
