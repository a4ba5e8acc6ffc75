Namespace Global.App
    Public NotInheritable Class ItemBackgroundPainter
        Public Shared Sub DrawBackground(e As DrawItemEventArgs)
            ' Fills the item bounds with the event's back color, which is the highlight color when
            ' the item is drawn selected.
            e.DrawBackground()
        End Sub
    End Class
End Namespace
