Namespace Global.App
    Public NotInheritable Class ItemBinder
        Public Shared Sub Apply(controls, control)
            controls.Add(control)
        End Sub
    End Class
End Namespace
