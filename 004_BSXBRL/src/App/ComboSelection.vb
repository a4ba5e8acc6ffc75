Namespace Global.App
    Public NotInheritable Class ComboSelection
        ''' <summary>
        ''' Returns combo.Text converted to String. GetSelection, GetValue and GetSelectedText all
        ''' return this same text, not a bound value.
        ''' </summary>
        Public Shared Function GetText(combo) As String
            Return combo.Text
        End Function
        ''' <summary>
        ''' The only member of this class that reads SelectedValue, which it returns untyped.
        ''' </summary>
        Public Shared Function GetSelectedValue(combo)
            Return combo.SelectedValue
        End Function
        Public Shared Function GetSelection(combo) As String
            Return combo.Text
        End Function
        Public Shared Function GetValue(combo) As String
            Return combo.Text
        End Function
        Public Shared Function GetSelectedText(combo) As String
            Return combo.Text
        End Function
        ''' <summary>
        ''' Reads SelectedItem; GetSelected is identical. When a ComboBox has no selection, this is
        ''' Nothing.
        ''' </summary>
        Public Shared Function GetSelectedItem(combo)
            Return combo.SelectedItem
        End Function
        Public Shared Function GetSelected(combo)
            Return combo.SelectedItem
        End Function
    End Class
End Namespace
