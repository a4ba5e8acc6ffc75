Namespace Global.App
    Public NotInheritable Class SingletonHolder0082
        Public Shared Function GetControl(form As Object) As Object
            Return form.ActiveControl
        End Function
    End Class
End Namespace
