Namespace Global.App
    Public NotInheritable Class GridAccessor2
        Public Shared Function GetRows(grid)
            ' Returns grid.Rows late-bound; the untyped return makes the result an Object.
            Return grid.Rows
        End Function
    End Class
End Namespace
