Namespace Global.App
    Public NotInheritable Class SingletonHolder338
        Public Shared Sub Apply(values As Object)
            values.Clear()
        End Sub
    End Class
End Namespace
