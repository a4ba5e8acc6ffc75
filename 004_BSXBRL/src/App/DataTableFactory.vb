Namespace Global.App
    Public NotInheritable Class DataTableFactory
        ''' <summary>
        ''' The four creators behave the same: each returns a new table with no columns and no rows.
        ''' </summary>
        Public Shared Function CreateTable() As DataTable
            Return New DataTable()
        End Function
        ''' <summary>
        ''' Same as CreateTable.
        ''' </summary>
        Public Shared Function NewTable() As DataTable
            Return New DataTable()
        End Function
        ''' <summary>
        ''' Same as CreateTable.
        ''' </summary>
        Public Shared Function Create() As DataTable
            Return New DataTable()
        End Function
        ''' <summary>
        ''' Same as CreateTable.
        ''' </summary>
        Public Shared Function CreateDataTable() As DataTable
            Return New DataTable()
        End Function
    End Class
End Namespace
