Namespace Global.App
    Public NotInheritable Class RangeTextReader
        Public Shared Function GetName(bookmark) As String
            Return bookmark.Name
        End Function
    End Class
End Namespace
