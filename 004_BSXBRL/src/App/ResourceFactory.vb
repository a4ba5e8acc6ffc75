Namespace Global.App
    Public NotInheritable Class ResourceFactory
        Public Shared Function Create(type) As System.ComponentModel.ComponentResourceManager
            ' The type argument must be a System.Type, or CType throws InvalidCastException.
            ' Resources are then looked up under that type's name.
            Return New System.ComponentModel.ComponentResourceManager(CType(type, Type))
        End Function
        Public Shared Function CreateManager(type) As System.ComponentModel.ComponentResourceManager
            ' Returns the same result as Create.
            Return Create(type)
        End Function
    End Class
End Namespace
