Namespace Global.App
    Public NotInheritable Class SharedInstanceType151
        Public Shared Function GetBody(document As Object) As Object
            Return document.Body
        End Function
    End Class
End Namespace
