Namespace Global.App
    Public NotInheritable Class MessageBoxPresenter
        ''' <summary>
        ''' Each argument is converted explicitly, and a value with no matching enum conversion
        ''' throws.
        ''' </summary>
        Public Shared Function Show(text, caption, buttons, icon) As DialogResult
            Return MessageBox.Show(CStr(text), CStr(caption), CType(buttons, MessageBoxButtons), CType(icon, MessageBoxIcon))
        End Function
        ''' <summary>
        ''' ShowMessage and ShowBox delegate to Show, so all three return the same DialogResult.
        ''' </summary>
        Public Shared Function ShowMessage(text, caption, buttons, icon) As DialogResult
            Return Show(text, caption, buttons, icon)
        End Function
        Public Shared Function ShowBox(text, caption, buttons, icon) As DialogResult
            Return Show(text, caption, buttons, icon)
        End Function
    End Class
End Namespace
