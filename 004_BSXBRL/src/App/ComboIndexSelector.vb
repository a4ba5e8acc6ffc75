Namespace Global.App
    Public NotInheritable Class ComboIndexSelector
        ''' <summary>
        ''' Sets SelectedIndex at run time. On a ComboBox, -1 clears the selection and an index past
        ''' the item count throws.
        ''' </summary>
        Public Shared Sub SetIndex(combo, index)
            combo.SelectedIndex = index
        End Sub
        ''' <summary>
        ''' SetSelectedIndex and SelectIndex make the same assignment.
        ''' </summary>
        Public Shared Sub SetSelectedIndex(combo, index)
            combo.SelectedIndex = index
        End Sub
        Public Shared Sub SelectIndex(combo, index)
            combo.SelectedIndex = index
        End Sub
    End Class
End Namespace
