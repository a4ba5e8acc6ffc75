Namespace Global.App
    ''' <summary>
    ''' Each method shows the text in a message box with an empty caption and an OK button. Each
    ''' returns the button the user pressed. Text is converted with CStr first.
    ''' </summary>
    Public NotInheritable Class MessageDisplayer
        Public Shared Function Show(text) As DialogResult
            Return MessageBox.Show(CStr(text))
        End Function
        Public Shared Function ShowMessage(text) As DialogResult
            Return MessageBox.Show(CStr(text))
        End Function
        Public Shared Function Display(text) As DialogResult
            Return MessageBox.Show(CStr(text))
        End Function
        ''' <summary>
        ''' ShowWarning is the only method here that adds the warning icon. The other four make
        ''' identical calls.
        ''' </summary>
        Public Shared Function ShowWarning(text) As DialogResult
            Return MessageBox.Show(CStr(text), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Function
        Public Shared Function ShowStatus(text) As DialogResult
            Return MessageBox.Show(CStr(text))
        End Function
    End Class
End Namespace
