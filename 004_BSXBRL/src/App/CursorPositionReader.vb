Namespace Global.App
    Public NotInheritable Class CursorPositionReader
        Public Shared Function GetPosition() As Point
            ' The position is in screen coordinates. A control's PointToClient turns it into that
            ' control's own coordinates.
            Return Cursor.Position
        End Function
    End Class
End Namespace
