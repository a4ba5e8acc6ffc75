Namespace Global.App
    ''' <summary>
    ''' Uses the current user's temporary folder, as returned by IO.Path.GetTempPath, as the
    ''' download folder.
    ''' </summary>
    Public NotInheritable Class DownloadFolderProvider
        Public Shared Function GetDownloadFolder() As String
            Return IO.Path.GetTempPath()
        End Function
    End Class
End Namespace
