Namespace Global.App
    Public NotInheritable Class SingletonHolder4012
        Public Shared Sub Remove(controls As Object, control As Object)
            controls.Remove(control)
        End Sub
    End Class
End Namespace
