Namespace Global.App
    Public NotInheritable Class ComboSelectedValueReader
        ''' <summary>
        ''' Returns SelectedValue untyped, resolved at run time.
        ''' </summary>
        Public Shared Function GetValue(combo As Object) As Object
            Return combo.SelectedValue
        End Function
        ''' <summary>
        ''' Returns SelectedIndex, not SelectedValue, boxed as Object.
        ''' </summary>
        Public Shared Function GetSelection(combo As Object) As Object
            Return combo.SelectedIndex
        End Function
    End Class
End Namespace
