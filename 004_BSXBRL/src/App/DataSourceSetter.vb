Namespace Global.App
    Public NotInheritable Class DataSourceSetter
        Public Shared Sub SetDataSource(control As Object, source As Object)
            ' Late-bound: setting it rebinds the control to the new source at once.
            control.DataSource = source
        End Sub
    End Class
End Namespace
