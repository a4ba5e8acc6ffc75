Namespace Global.App
    Public NotInheritable Class PointX
        Public Shared Function GetPoint(point) As Point
            ' Both methods return the point unchanged, after converting the Object argument to
            ' Point.
            Return point
        End Function
        Public Shared Function Compute(point) As Point
            Return point
        End Function
    End Class
End Namespace
