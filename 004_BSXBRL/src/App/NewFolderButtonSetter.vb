Namespace Global.App
    Public NotInheritable Class NewFolderButtonSetter
        ''' <summary>
        ''' Shows or hides the dialog's New Folder button. Set it before showing the dialog.
        ''' </summary>
        Public Shared Sub SetOption(dialog As FolderBrowserDialog, value As Boolean)
            dialog.ShowNewFolderButton = value
        End Sub
    End Class
End Namespace
