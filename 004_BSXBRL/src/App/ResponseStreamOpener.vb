Namespace Global.App
    Public NotInheritable Class ResponseStreamOpener
        Public Shared Function GetResponseStream(response) As IO.Stream
            ' Returns the stream holding the response body. The caller should dispose of it when
            ' finished.
            Return response.GetResponseStream()
        End Function
    End Class
End Namespace
