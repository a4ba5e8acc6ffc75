Namespace Global.App
    Public NotInheritable Class DefaultCellStyleSetter
        Public Shared Sub Apply(grid As Object, style As Object)
            ' Late-bound: the style applies to every cell that has no style of its own.
            grid.DefaultCellStyle = style
        End Sub
    End Class
End Namespace
