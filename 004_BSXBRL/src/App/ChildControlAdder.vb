Namespace Global.App
    Public NotInheritable Class ChildControlAdder
        ''' <summary>
        ''' Adds control to the given collection through its Add method.
        ''' </summary>
        Public Shared Sub Apply(controls, control)
            controls.Add(control)
        End Sub
    End Class
End Namespace
