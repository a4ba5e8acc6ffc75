Namespace Global.App
    Public NotInheritable Class ComboRefresher
        Public Shared Sub SetIndex(combo, index)
            combo.SelectedIndex = index
        End Sub
        Public Shared Sub SetSelectedIndex(combo, index)
            combo.SelectedIndex = index
        End Sub
        Public Shared Sub Refresh(combo, index)
            combo.SelectedIndex = index
        End Sub
        Public Shared Sub RefreshCombo(combo, index)
            combo.SelectedIndex = index
        End Sub
        Public Shared Sub SelectIndex(combo, index)
            combo.SelectedIndex = index
        End Sub
        Public Shared Sub LoadCombo(combo, index)
            combo.SelectedIndex = index
        End Sub
        Public Shared Sub RefreshDesign(combo, index)
            combo.SelectedIndex = index
        End Sub
    End Class
End Namespace
