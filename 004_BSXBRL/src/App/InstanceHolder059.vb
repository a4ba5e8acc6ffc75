Namespace Global.App
    Public NotInheritable Class InstanceHolder059
        Public Shared Sub Apply(style, size)
            style.FontSize = size
        End Sub
    End Class
End Namespace
