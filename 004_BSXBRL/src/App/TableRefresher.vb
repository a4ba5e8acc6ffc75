Namespace Global.App
    Public NotInheritable Class TableRefresher
        Public Shared Sub SaveTable(table)
            table.AcceptChanges()
        End Sub
    End Class
End Namespace
