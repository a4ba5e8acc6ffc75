Namespace Global.App
    Public NotInheritable Class DocumentLoader
        Public Shared Sub Apply(control, cursor)
            control.Cursor = cursor
        End Sub
    End Class
End Namespace
