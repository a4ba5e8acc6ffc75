Namespace Global.App
    Public NotInheritable Class MenuItemTextSetter
        Public Shared Sub Apply(item As Object, text As Object)
            ' Sets Text by late binding.
            item.Text = text
        End Sub
    End Class
End Namespace
