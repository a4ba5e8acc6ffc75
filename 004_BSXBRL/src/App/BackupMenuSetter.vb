Namespace Global.App
    Public NotInheritable Class BackupMenuSetter
        Public Shared Sub Apply(item, value)
            ' Apply and SetVisible both set Visible on the item through late binding.
            item.Visible = value
        End Sub
        Public Shared Sub SetVisible(item, value)
            item.Visible = value
        End Sub
    End Class
End Namespace
