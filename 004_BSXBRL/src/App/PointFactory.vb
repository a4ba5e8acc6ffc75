Namespace Global.App
    Public NotInheritable Class PointFactory
        Public Shared Function GetCursorPosition() As Point
            ' All three methods return the cursor's current position in screen coordinates.
            Return Cursor.Position
        End Function
        Public Shared Function GetPoint() As Point
            Return Cursor.Position
        End Function
        Public Shared Function GetMousePosition() As Point
            Return Cursor.Position
        End Function
    End Class
End Namespace
