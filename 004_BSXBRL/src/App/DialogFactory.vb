Namespace Global.App
    Public NotInheritable Class DialogFactory
        Public Shared Function CreateSaveDialog() As SaveFileDialog
            ' The dialog should be disposed after use.
            Return New SaveFileDialog()
        End Function
    End Class
End Namespace
