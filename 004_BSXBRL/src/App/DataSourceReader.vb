Namespace Global.App
    Public NotInheritable Class DataSourceReader
        Public Shared Function GetDataSource(control As Object) As Object
            ' Late-bound read of the bound source, Nothing when unbound.
            Return control.DataSource
        End Function
    End Class
End Namespace
