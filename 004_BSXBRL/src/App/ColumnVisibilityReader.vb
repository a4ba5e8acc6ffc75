Namespace Global.App
    Public NotInheritable Class ColumnVisibilityReader
        Public Shared Function IsVisible(column As Object) As Boolean
            ' Reads Visible, converted to Boolean on return.
            Return column.Visible
        End Function
    End Class
End Namespace
