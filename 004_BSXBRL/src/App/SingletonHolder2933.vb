Namespace Global.App
    Public NotInheritable Class SingletonHolder2933
        Public Shared Function GetDataSource(control As Object) As Object
            Return control.DataSource
        End Function
    End Class
End Namespace
