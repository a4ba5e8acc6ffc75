Namespace Global.App
    Public NotInheritable Class SingletonHolder3132
        Public Shared Sub Apply(content As Object, state As Object)
            content.DockState = state
        End Sub
    End Class
End Namespace
