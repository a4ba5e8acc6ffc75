Namespace Global.App
    Public NotInheritable Class BookmarkRemover
        Public Shared Sub Remove(bookmarks, bookmark)
            ' Identical to BookmarkDeleter.RemoveBookmark; both call bookmarks.Remove by late
            ' binding.
            bookmarks.Remove(bookmark)
        End Sub
    End Class
End Namespace
