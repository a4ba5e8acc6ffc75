Namespace Global.App
    Public NotInheritable Class ControlRemover
        Public Shared Sub Remove(controls As Object, control As Object)
            ' Removes control from the collection without disposing it, so the caller still owns
            ' it.
            controls.Remove(control)
        End Sub
    End Class
End Namespace
