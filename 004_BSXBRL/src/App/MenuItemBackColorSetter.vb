Namespace Global.App
    Public NotInheritable Class MenuItemBackColorSetter
        Public Shared Sub SetBackColor(item, color)
            ' Sets the item's back color by late binding.
            item.BackColor = color
        End Sub
    End Class
End Namespace
