Namespace Global.App
    ''' <summary>
    ''' Like MessageDisplayer, but the caller supplies the caption as well as the text.
    ''' </summary>
    Public NotInheritable Class MessageService
        Public Shared Function Show(text, caption) As DialogResult
            Return MessageBox.Show(CStr(text), CStr(caption))
        End Function
        Public Shared Function ShowMessage(text, caption) As DialogResult
            Return MessageBox.Show(CStr(text), CStr(caption))
        End Function
        ''' <summary>
        ''' Confirm is the only method with Yes and No buttons, so its callers compare the result
        ''' with DialogResult.Yes.
        ''' </summary>
        Public Shared Function Confirm(text, caption) As DialogResult
            Return MessageBox.Show(CStr(text), CStr(caption), MessageBoxButtons.YesNo)
        End Function
    End Class
End Namespace
