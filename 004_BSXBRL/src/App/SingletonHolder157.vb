Namespace Global.App
    Public NotInheritable Class SingletonHolder157
        Public Shared Function CreateInstance(type As Type) As Object
            Return Activator.CreateInstance(type)
        End Function
    End Class
End Namespace
