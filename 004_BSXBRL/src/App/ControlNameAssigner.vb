Namespace Global.App
    Public NotInheritable Class ControlNameAssigner
        Public Shared Sub Apply(control, name)
            ' Assigns Name by late binding; ControlFinder.Find looks controls up by this key.
            control.Name = name
        End Sub
    End Class
End Namespace
