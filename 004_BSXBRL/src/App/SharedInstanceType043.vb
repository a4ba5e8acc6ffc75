Namespace Global.App
    Public NotInheritable Class SharedInstanceType043
        Public Shared Sub AddColumn(columns As DataColumnCollection, column As DataColumn)
            columns.Add(column)
        End Sub
    End Class
End Namespace
