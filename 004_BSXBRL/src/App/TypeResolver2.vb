Namespace Global.App
    Public NotInheritable Class TypeResolver2
        Public Shared Function ResolveType(name) As Type
            ' Returns Nothing instead of throwing when the type is not found; a name without an
            ' assembly is searched only here and in the core library. All three members are
            ' identical.
            Return Type.GetType(CStr(name))
        End Function
        Public Shared Function Resolve(name) As Type
            Return Type.GetType(CStr(name))
        End Function
        Public Shared Function GetTypeByName(name) As Type
            Return Type.GetType(CStr(name))
        End Function
    End Class
End Namespace
