Namespace Global.App
    Public NotInheritable Class InstanceHolder175
        Public Shared Function GetBody(document)
            Return document.Body
        End Function
    End Class
End Namespace
