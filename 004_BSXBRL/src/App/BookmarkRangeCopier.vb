Namespace Global.App
    Public NotInheritable Class BookmarkRangeCopier
        Public Shared Sub CopyRange(document, bookmark)
            ' Passes the bookmark's Range, not the bookmark itself, to document.Copy.
            document.Copy(bookmark.Range)
        End Sub
    End Class
End Namespace
