Namespace Global.App
    Public NotInheritable Class UnderlineSetter
        Public Shared Sub SetUnderline(font, style)
            ' Assigns Underline late-bound on the font object passed in.
            font.Underline = style
        End Sub
    End Class
End Namespace
