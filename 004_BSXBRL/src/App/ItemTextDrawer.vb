Namespace Global.App
    Public NotInheritable Class ItemTextDrawer
        ''' <summary>
        ''' With a rectangle layout, text wraps at word boundaries inside bounds. The text is
        ''' converted with CStr first.
        ''' </summary>
        Public Shared Sub DrawString(graphics As Graphics, text As Object, font As Font, brush As Brush, bounds As RectangleF)
            graphics.DrawString(CStr(text), font, brush, bounds)
        End Sub
    End Class
End Namespace
