Namespace Global.App
    Public NotInheritable Class FolderPathReader
        ''' <summary>
        ''' Returns the folder the user picked, which is empty if the dialog was cancelled.
        ''' </summary>
        Public Shared Function GetSelectedPath(dialog As FolderBrowserDialog) As String
            Return dialog.SelectedPath
        End Function
    End Class
End Namespace
