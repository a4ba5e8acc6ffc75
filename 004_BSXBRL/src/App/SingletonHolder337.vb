Namespace Global.App
    Public NotInheritable Class SingletonHolder337
        Public Shared Function GetSelectedPath(dialog As FolderBrowserDialog) As String
            Return dialog.SelectedPath
        End Function
    End Class
End Namespace
