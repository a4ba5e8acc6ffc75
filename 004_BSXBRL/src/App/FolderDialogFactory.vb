Namespace Global.App
    Public NotInheritable Class FolderDialogFactory
        ''' <summary>
        ''' Returns a new FolderBrowserDialog; the caller shows it and disposes of it.
        ''' </summary>
        Public Shared Function CreateFolderDialog() As FolderBrowserDialog
            Return New FolderBrowserDialog()
        End Function
    End Class
End Namespace
