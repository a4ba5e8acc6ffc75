Namespace Global.App
    Public NotInheritable Class XCoordinateReader
        ''' <summary>
        ''' point is untyped, so X is read late-bound and converted to Integer on return.
        ''' </summary>
        Public Shared Function GetX(point) As Integer
            Return point.X
        End Function
    End Class
End Namespace
