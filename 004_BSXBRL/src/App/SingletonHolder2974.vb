Namespace Global.App
    Public NotInheritable Class SingletonHolder2974
        Public Shared Sub Apply(style As Object, bold As Boolean)
            style.Bold = bold
        End Sub
    End Class
End Namespace
