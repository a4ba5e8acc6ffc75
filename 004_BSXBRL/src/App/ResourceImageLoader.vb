Namespace Global.App
    Public NotInheritable Class ResourceImageLoader
        Public Shared Function GetObject(resources, name)
            ' Returns the named resource as Object, with no cast done here.
            Return resources.GetObject(name)
        End Function
    End Class
End Namespace
