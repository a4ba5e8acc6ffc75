Namespace Global.App
    Public NotInheritable Class BookmarkCreator
        Public Shared Function Create(bookmarks As Object, range As Object, name As Object) As Object
            ' Both methods forward range and name, in that order, to bookmarks.Create and return
            ' whatever that call returns, with no check on either argument.
            Return bookmarks.Create(range, name)
        End Function
        Public Shared Function CreateBookmark(bookmarks As Object, range As Object, name As Object) As Object
            Return bookmarks.Create(range, name)
        End Function
    End Class
End Namespace
