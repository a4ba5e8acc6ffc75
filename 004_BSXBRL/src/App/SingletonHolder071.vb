Namespace Global.App
    Public NotInheritable Class SingletonHolder071
        Public Shared Sub Apply(form As Object)
            form.Show()
        End Sub
    End Class
End Namespace
