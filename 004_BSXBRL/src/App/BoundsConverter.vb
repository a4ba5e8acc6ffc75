Namespace Global.App
    Public NotInheritable Class BoundsConverter
        Public Shared Function ToRectangleF(r) As RectangleF
            ' Casts to Rectangle first, which is then widened implicitly to RectangleF; input that
            ' is not a Rectangle throws.
            Return CType(r, Rectangle)
        End Function
    End Class
End Namespace
