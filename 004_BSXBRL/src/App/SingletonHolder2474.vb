Namespace Global.App
    Public NotInheritable Class SingletonHolder2474
        Public Shared Function GetParent(control As Object) As Object
            Return control.Parent
        End Function
    End Class
End Namespace
