Namespace Global.App
    Public NotInheritable Class DefaultProvider
        Public Shared Function GetDefault() As Cursor
            ' The standard arrow cursor.
            Return Cursors.Default
        End Function
        Public Shared Function GetCursor() As Cursor
            ' Same as GetDefault.
            Return Cursors.Default
        End Function
    End Class
End Namespace
