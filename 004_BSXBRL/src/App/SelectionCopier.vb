Namespace Global.App
    Public NotInheritable Class SelectionCopier
        Public Shared Sub Copy(selection)
            ' Calls Copy on the selection object, which decides where the copy goes.
            selection.Copy()
        End Sub
    End Class
End Namespace
