Namespace Global.App
    Public NotInheritable Class TableRefresher
        Public Shared Sub AcceptChanges(table)
            table.AcceptChanges()
        End Sub
    End Class
End Namespace
