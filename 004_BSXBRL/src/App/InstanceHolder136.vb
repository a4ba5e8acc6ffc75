Namespace Global.App
    Public NotInheritable Class InstanceHolder136
        Public Shared Function GetResponseStream(response) As IO.Stream
            Return response.GetResponseStream()
        End Function
    End Class
End Namespace
