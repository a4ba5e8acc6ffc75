Namespace Global.App
    ''' <summary>
    ''' Commits pending edits, so added and modified rows become Unchanged and deleted rows are
    ''' removed.
    ''' </summary>
    Public NotInheritable Class TableChangesAccepter
        Public Shared Sub AcceptChanges(table)
            table.AcceptChanges()
        End Sub
    End Class
End Namespace
