Namespace Global.App
    Public NotInheritable Class SingletonHolder1833
        Public Shared Sub Apply(form As Object)
            form.Activate()
        End Sub
    End Class
End Namespace
