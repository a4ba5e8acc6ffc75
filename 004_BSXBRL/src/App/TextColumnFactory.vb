Namespace Global.App
    Public NotInheritable Class TextColumnFactory
        ''' <summary>
        ''' Each call returns a new, unattached column that shows nothing until it is added to a
        ''' grid's Columns.
        ''' </summary>
        Public Shared Function Create() As DataGridViewTextBoxColumn
            Return New DataGridViewTextBoxColumn()
        End Function
    End Class
End Namespace
