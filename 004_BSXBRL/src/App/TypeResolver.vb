Namespace Global.App
    Public NotInheritable Class TypeResolver
        Public Shared Function ResolveType(handle) As Type
            ' Turns a RuntimeTypeHandle back into its Type object.
            Return Type.GetTypeFromHandle(handle)
        End Function
    End Class
End Namespace
