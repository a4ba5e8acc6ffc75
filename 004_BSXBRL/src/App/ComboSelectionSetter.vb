Namespace Global.App
    Public NotInheritable Class ComboSelectionSetter
        ''' <summary>
        ''' Assigns SelectedValue by late binding; value must match the target property's type at
        ''' run time.
        ''' </summary>
        Public Shared Sub SetSelectedValue(combo As Object, value As Object)
            combo.SelectedValue = value
        End Sub
    End Class
End Namespace
