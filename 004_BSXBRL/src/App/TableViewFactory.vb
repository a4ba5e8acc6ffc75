Namespace Global.App
    ''' <summary>
    ''' Creates a DataView over the table with no sort or filter, and the view reflects later
    ''' changes to the table.
    ''' </summary>
    Public NotInheritable Class TableViewFactory
        Public Shared Function CreateView(table As DataTable) As DataView
            Return New DataView(table)
        End Function
    End Class
End Namespace
