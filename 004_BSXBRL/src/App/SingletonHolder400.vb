Namespace Global.App
    Public NotInheritable Class SingletonHolder400
        Public Shared Function CreateColumnHeader() As ColumnHeader
            Return New ColumnHeader()
        End Function
    End Class
End Namespace
