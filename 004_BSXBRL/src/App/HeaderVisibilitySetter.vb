Namespace Global.App
    Public NotInheritable Class HeaderVisibilitySetter
        Public Shared Sub SetVisible(header As Object, visible As Boolean)
            ' Writes IsVisible rather than Visible, so the header object must expose a property
            ' with that name.
            header.IsVisible = visible
        End Sub
    End Class
End Namespace
