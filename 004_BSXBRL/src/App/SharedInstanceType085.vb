Namespace Global.App
    Public NotInheritable Class SharedInstanceType085
        Public Shared Sub SetBackColor(style As Object, color As Object)
            style.BackColor = color
        End Sub
    End Class
End Namespace
