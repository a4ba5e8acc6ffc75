Namespace Global.App
    Public NotInheritable Class SingletonHolder4283
        Public Shared Sub SetLocation(control As Object, location As Point)
            control.Location = location
        End Sub
        Public Shared Sub ytv(control As Object, location As Point)
            control.Location = location
        End Sub
    End Class
End Namespace
