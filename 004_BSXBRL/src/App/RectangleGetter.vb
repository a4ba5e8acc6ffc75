Namespace Global.App
    Public NotInheritable Class RectangleGetter
        Public Shared Function GetBounds(e) As Rectangle
            ' Bounds is converted to Rectangle. Any other type throws InvalidCastException.
            Return e.Bounds
        End Function
    End Class
End Namespace
