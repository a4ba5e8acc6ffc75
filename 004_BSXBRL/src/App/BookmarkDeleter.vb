Namespace Global.App
    Public NotInheritable Class BookmarkDeleter
        Public Shared Sub RemoveBookmark(bookmarks, bookmark)
            ' Makes the same call as BookmarkRemover.Remove: bookmarks.Remove(bookmark),
            ' late-bound.
            bookmarks.Remove(bookmark)
        End Sub
    End Class
End Namespace
