Namespace Global.App
    Public NotInheritable Class RequestPropertySetter
        Public Shared Sub Apply(request, method)
            ' Despite its general name, this sets Method, just as RequestMethodSetter does.
            request.Method = method
        End Sub
    End Class
End Namespace
