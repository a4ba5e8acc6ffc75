Namespace Global.App
    Public NotInheritable Class DialogDescriptionSetter
        Public Shared Sub SetDescription(dialog As FolderBrowserDialog, text As Object)
            ' Text shown above the folder tree in the folder browser.
            dialog.Description = CStr(text)
        End Sub
    End Class
End Namespace
