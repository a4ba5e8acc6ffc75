Namespace Global.App
    Public NotInheritable Class ListViewViewSetter
        Public Shared Sub SetView(list, view)
            ' View decides the layout, and only the Details view shows columns and subitems.
            list.View = view
        End Sub
    End Class
End Namespace
