Namespace Global.App
    Public NotInheritable Class ColumnNameSetter
        Public Shared Sub Apply(column, name)
            ' Sets the column's Name, distinct from its header text.
            column.Name = name
        End Sub
    End Class
End Namespace
