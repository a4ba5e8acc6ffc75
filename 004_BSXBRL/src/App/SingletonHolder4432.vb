Namespace Global.App
    Public NotInheritable Class SingletonHolder4432
        Public Shared Sub SetDataSource(control As Object, source As Object)
            control.DataSource = source
        End Sub
    End Class
End Namespace
