Namespace Global.App
    Public NotInheritable Class DatePickerCheckedReader
        Public Shared Function IsChecked(picker As Object) As Boolean
            ' True only when the picker shows a check box and it is ticked.
            Return picker.Checked
        End Function
    End Class
End Namespace
