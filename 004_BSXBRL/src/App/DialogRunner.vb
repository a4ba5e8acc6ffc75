Namespace Global.App
    Public NotInheritable Class DialogRunner
        Public Shared Function ShowDialog(form) As DialogResult
            ' ShowDialog blocks until the form closes and returns how it was closed. The five
            ' methods behave the same.
            Return form.ShowDialog()
        End Function
        Public Shared Function Run(form) As DialogResult
            ' Same as ShowDialog.
            Return form.ShowDialog()
        End Function
        Public Shared Function ShowModal(form) As DialogResult
            ' Same as ShowDialog.
            Return form.ShowDialog()
        End Function
        Public Shared Function RunDialog(form) As DialogResult
            ' Same as ShowDialog.
            Return form.ShowDialog()
        End Function
        Public Shared Function Show(form) As DialogResult
            ' Modal, unlike Form.Show.
            Return form.ShowDialog()
        End Function
    End Class
End Namespace
