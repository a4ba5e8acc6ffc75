Namespace Global.App
    Public NotInheritable Class TypeInstanceFactory
        Public Shared Function CreateInstance(type As Type) As Object
            ' For classes this needs a public parameterless constructor, or it throws
            ' MissingMethodException.
            Return Activator.CreateInstance(type)
        End Function
    End Class
End Namespace
