Namespace Global.App
    Public NotInheritable Class BookmarkNameReader
        Public Shared Function GetName(bookmark) As String
            ' Reads Name by late binding and converts the result to String on return.
            Return bookmark.Name
        End Function
    End Class
End Namespace
