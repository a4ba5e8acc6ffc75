Namespace Global.App
    ''' <summary>
    ''' Six late-bound state checks on a WinForms control or combo box. Visibility is read by three
    ''' of them, which behave the same. A member the object lacks raises a runtime error, not a
    ''' compile error.
    ''' </summary>
    Public NotInheritable Class ControlStateChecker
        Public Shared Function IsVisible(control As Object) As Boolean
            Return control.Visible
        End Function
        Public Shared Function HasSelection(combo As Object) As Boolean
            ' SelectedIndex is -1 when nothing is picked, so selecting the first item (index 0)
            ' already counts as a selection.
            Return combo.SelectedIndex >= 0
        End Function
        Public Shared Function IsFilled(control As Object) As Boolean
            ' Text goes through CStr first, so a non-string Text value is compared as its string
            ' form.
            Return CStr(control.Text) <> ""
        End Function
        Public Shared Function GetVisible(control As Object) As Boolean
            Return control.Visible
        End Function
        Public Shared Function IsEnabled(control As Object) As Boolean
            Return control.Enabled
        End Function
        Public Shared Function IsShown(control As Object) As Boolean
            Return control.Visible
        End Function
    End Class
End Namespace
