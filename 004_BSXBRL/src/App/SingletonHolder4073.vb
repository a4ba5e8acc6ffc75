Namespace Global.App
    Public NotInheritable Class SingletonHolder4073
        Public Shared Function GetPosition() As Point
            Return Cursor.Position
        End Function
    End Class
End Namespace
