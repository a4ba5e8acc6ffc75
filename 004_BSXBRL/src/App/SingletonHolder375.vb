Namespace Global.App
    Public NotInheritable Class SingletonHolder375
        Public Shared Function GetForms(form As Form) As Form()
            Return form.MdiChildren
        End Function
    End Class
End Namespace
