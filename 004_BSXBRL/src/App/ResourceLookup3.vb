Namespace Global.App
    Public NotInheritable Class ResourceLookup3
        Public Shared Function GetString(resources, name)
            ' Both methods call GetObject, so GetString returns the resource as Object, not
            ' converted to String.
            Return resources.GetObject(name)
        End Function
        Public Shared Function [Get](resources, name)
            Return resources.GetObject(name)
        End Function
    End Class
End Namespace
