Namespace Global.App
    Public NotInheritable Class DisplayMemberSetter
        Public Shared Sub SetDisplayMember(combo, member)
            ' Names the property whose value is shown for each bound item.
            combo.DisplayMember = member
        End Sub
    End Class
End Namespace
