Namespace Global.App
    Public NotInheritable Class DisplayTextConverter
        Public Shared Function TextOf(value As Object) As String
            ' CStr gives the value's text form under the current culture.
            Return CStr(value)
        End Function
    End Class
End Namespace
