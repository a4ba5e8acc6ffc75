Namespace Global.App
    ''' <summary>
    ''' Apply and Clean both remove all data with Clear. AcceptChanges, Accept and Commit all commit
    ''' pending row changes, and within each group the methods are interchangeable.
    ''' </summary>
    Public NotInheritable Class TableCleaner
        Public Shared Sub Apply(data)
            data.Clear()
        End Sub
        Public Shared Sub Clean(data)
            data.Clear()
        End Sub
        Public Shared Sub AcceptChanges(data)
            data.AcceptChanges()
        End Sub
        Public Shared Sub Accept(data)
            data.AcceptChanges()
        End Sub
        Public Shared Sub Commit(data)
            data.AcceptChanges()
        End Sub
    End Class
End Namespace
