' The table behind this holder is not part of the source; every lookup returns an empty value.
Namespace Global.App
    Public NotInheritable Class TreeCursorProvider
        Public Shared Function GetValue() As Cursor
            Return Nothing
        End Function
        Public Shared Function GetCursor() As Cursor
            Return Nothing
        End Function
    End Class
End Namespace
