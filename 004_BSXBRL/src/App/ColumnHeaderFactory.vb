Namespace Global.App
    Public NotInheritable Class ColumnHeaderFactory
        Public Shared Function CreateColumnHeader() As ColumnHeader
            ' Creates a new ListView ColumnHeader with default text and width.
            Return New ColumnHeader()
        End Function
    End Class
End Namespace
