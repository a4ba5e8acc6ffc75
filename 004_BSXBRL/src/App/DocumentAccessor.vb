Namespace Global.App
    Public NotInheritable Class DocumentAccessor
        Public Shared Function GetBookmarks(document)
            ' Late-bound read of the document's bookmark collection.
            Return document.Bookmarks
        End Function
    End Class
End Namespace
