Namespace Global.App
    Public NotInheritable Class SingletonHolder1192
        Public Shared Function EndRead(stream As IO.Stream, result As IAsyncResult) As Integer
            Return stream.EndRead(result)
        End Function
    End Class
End Namespace
