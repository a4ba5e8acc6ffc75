Namespace Global.App
    Public NotInheritable Class SingletonHolder3632
        Public Shared Sub Apply(range As Object)
            range.Select()
        End Sub
    End Class
End Namespace
