Namespace Global.App
    Public NotInheritable Class DataSetClearer
        Public Shared Sub Clear(dataSet As Object)
            ' For a DataSet, this removes every row in every table but keeps the tables and their
            ' columns.
            dataSet.Clear()
        End Sub
    End Class
End Namespace
