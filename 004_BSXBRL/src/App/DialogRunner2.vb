Namespace Global.App
    Public NotInheritable Class DialogRunner2
        Public Shared Function Run(dialog) As DialogResult
            ' Late-bound ShowDialog; the caller waits until the dialog closes.
            Return dialog.ShowDialog()
        End Function
        Public Shared Function ShowDialog(dialog) As DialogResult
            ' Same as Run.
            Return dialog.ShowDialog()
        End Function
    End Class
End Namespace
