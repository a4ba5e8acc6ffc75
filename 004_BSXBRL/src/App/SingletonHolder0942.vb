Namespace Global.App
    Public NotInheritable Class SingletonHolder0942
        Public Shared Sub SetAutoHeight(header As Object, value As Boolean)
            header.IsAutoHeight = value
        End Sub
        Public Shared Sub SetExpanded(header As Object, value As Boolean)
            header.IsVisible = value
        End Sub
    End Class
End Namespace
