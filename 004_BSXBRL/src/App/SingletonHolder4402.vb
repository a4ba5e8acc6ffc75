Namespace Global.App
    Public NotInheritable Class SingletonHolder4402
        Public Shared Function NewRow(table As DataTable) As DataRow
            Return table.NewRow()
        End Function
        Public Shared Function abpb(table As DataTable) As DataRow
            Return table.NewRow()
        End Function
    End Class
End Namespace
