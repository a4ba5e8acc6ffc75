Namespace Global.App
    Public NotInheritable Class SingletonHolder1083
        Public Shared Sub Kill(process As Object)
            process.Kill()
        End Sub
    End Class
End Namespace
