Namespace Global.App
    Public NotInheritable Class MenuItemAddUtil
        Public Shared Sub SetBackColor(item, color)
            item.BackColor = color
        End Sub
    End Class
End Namespace
