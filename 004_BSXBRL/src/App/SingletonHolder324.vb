Namespace Global.App
    Public NotInheritable Class SingletonHolder324
        Public Shared Function GetValue(value As Object) As Object
            Return System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(value)
        End Function
        Public Shared Function xlh(value As Object) As Object
            Return System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(value)
        End Function
    End Class
End Namespace
