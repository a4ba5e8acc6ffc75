Namespace Global.App
    Public NotInheritable Class GridHitTester
        ''' <summary>
        ''' x and y are client coordinates of the grid; the type of the hit result comes from the
        ''' grid.
        ''' </summary>
        Public Shared Function HitTest(grid As Object, x As Object, y As Object) As Object
            Return grid.HitTest(x, y)
        End Function
    End Class
End Namespace
