Namespace Global.App
    Public NotInheritable Class YCoordinateReader
        ''' <summary>
        ''' Y is read late-bound from the untyped point and converted to Integer.
        ''' </summary>
        Public Shared Function GetY(point) As Integer
            Return point.Y
        End Function
    End Class
End Namespace
