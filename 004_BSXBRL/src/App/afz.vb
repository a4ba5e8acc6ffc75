Namespace Global.App
    Public NotInheritable Class afz
        Public Shared Sub wdb(bookmarks, bookmark)
            bookmarks.Remove(bookmark)
        End Sub
    End Class
End Namespace
