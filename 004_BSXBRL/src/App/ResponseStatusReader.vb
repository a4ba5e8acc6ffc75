Namespace Global.App
    Public NotInheritable Class ResponseStatusReader
        Public Shared Function GetStatusCode(response As Object) As Integer
            ' StatusCode is converted to Integer, so an enum value such as HttpStatusCode.OK
            ' becomes 200.
            Return response.StatusCode
        End Function
    End Class
End Namespace
