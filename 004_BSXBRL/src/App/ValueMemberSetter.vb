Namespace Global.App
    Public NotInheritable Class ValueMemberSetter
        Public Shared Sub SetValueMember(combo, member)
            ' Names the data-source property whose value becomes SelectedValue for each item.
            combo.ValueMember = member
        End Sub
    End Class
End Namespace
