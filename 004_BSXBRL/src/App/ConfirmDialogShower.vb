Namespace Global.App
    Public NotInheritable Class ConfirmDialogShower
        Public Shared Function ShowMessage(text As Object, caption As Object, buttons As MessageBoxButtons) As DialogResult
            ' Converts text and caption with CStr and blocks until the user answers. It returns
            ' the button clicked, such as DialogResult.Yes for YesNo. Show is identical.
            Return MessageBox.Show(CStr(text), CStr(caption), buttons)
        End Function
        Public Shared Function Show(text As Object, caption As Object, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(CStr(text), CStr(caption), buttons)
        End Function
    End Class
End Namespace
