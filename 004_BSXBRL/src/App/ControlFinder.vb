Namespace Global.App
    Public NotInheritable Class ControlFinder
        Public Shared Function Find(controls, name) As Control
            ' Looks up by key through Item, which returns Nothing when no control has that name;
            ' the result is cast to Control.
            Return controls.Item(name)
        End Function
    End Class
End Namespace
