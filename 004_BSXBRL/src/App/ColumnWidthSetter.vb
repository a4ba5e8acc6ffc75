Namespace Global.App
    Public NotInheritable Class ColumnWidthSetter
        ''' <summary>
        ''' The untyped parameters are Object, so the Width assignment is resolved at run time;
        ''' Apply does the same.
        ''' </summary>
        Public Shared Sub SetWidth(column, width)
            column.Width = width
        End Sub
        Public Shared Sub Apply(column, width)
            column.Width = width
        End Sub
    End Class
End Namespace
