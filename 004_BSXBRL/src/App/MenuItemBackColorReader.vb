Namespace Global.App
    Public NotInheritable Class MenuItemBackColorReader
        Public Shared Function GetColor(item) As Color
            ' Reads the item's back color by late binding.
            Return item.BackColor
        End Function
    End Class
End Namespace
