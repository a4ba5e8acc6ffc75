Namespace Global.App
    Public NotInheritable Class SharedInstanceType203
        Public Shared Sub SetTabStop(control As Object, value As Boolean)
            control.TabStop = value
        End Sub
    End Class
End Namespace
