Namespace Global.App
    Public NotInheritable Class ColumnHeaderTextSetter
        Public Shared Sub Apply(column, text)
            ' Sets the HeaderText shown on the column.
            column.HeaderText = text
        End Sub
    End Class
End Namespace
