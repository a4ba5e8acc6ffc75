Namespace Global.App
    Public NotInheritable Class SingletonHolder0352
        Public Shared Function GetButton(e As Object) As Object
            Return e.Button
        End Function
    End Class
End Namespace
