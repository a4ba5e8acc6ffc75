Namespace Global.App
    Public NotInheritable Class SharedInstance22
        Public Shared Sub Start(timer As Object)
            timer.Start()
        End Sub
    End Class
End Namespace
