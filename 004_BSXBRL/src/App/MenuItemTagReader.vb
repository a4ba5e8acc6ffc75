Namespace Global.App
    Public NotInheritable Class MenuItemTagReader
        Public Shared Function GetTag(item As Object) As Object
            ' The tag is Nothing when never set.
            Return item.Tag
        End Function
    End Class
End Namespace
