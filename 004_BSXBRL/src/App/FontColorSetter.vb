Namespace Global.App
    Public NotInheritable Class FontColorSetter
        ''' <summary>
        ''' SetColor, Invoke and Apply all assign the colour to the font's Color property
        ''' late-bound.
        ''' </summary>
        Public Shared Sub SetColor(font, color)
            font.Color = color
        End Sub
        Public Shared Sub Invoke(font, color)
            font.Color = color
        End Sub
        Public Shared Sub Apply(font, color)
            font.Color = color
        End Sub
    End Class
End Namespace
