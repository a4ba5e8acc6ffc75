Namespace Global.App
    Public NotInheritable Class InstanceHolder019
        Public Shared Sub Copy(selection)
            selection.Copy()
        End Sub
    End Class
End Namespace
