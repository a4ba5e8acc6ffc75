Namespace Global.App
    Public NotInheritable Class FocusRectangleDrawer
        Public Shared Sub DrawFocusRectangle(e As DrawItemEventArgs)
            ' Draws the focus rectangle only when the item's state shows it has focus.
            e.DrawFocusRectangle()
        End Sub
    End Class
End Namespace
