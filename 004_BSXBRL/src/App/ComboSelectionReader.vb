Namespace Global.App
    Public NotInheritable Class ComboSelectionReader
        ''' <summary>
        ''' Returns SelectedValue untyped through late binding.
        ''' </summary>
        Public Shared Function GetSelectedValue(combo As Object) As Object
            Return combo.SelectedValue
        End Function
        ''' <summary>
        ''' Returns the selected item object itself, untyped, rather than its value.
        ''' </summary>
        Public Shared Function GetSelectedItem(combo As Object) As Object
            Return combo.SelectedItem
        End Function
    End Class
End Namespace
