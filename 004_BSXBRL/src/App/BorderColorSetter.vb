Namespace Global.App
    Public NotInheritable Class BorderColorSetter
        Public Shared Sub SetColor(borders, color)
            ' SetColor and Apply both assign color to the borders object's Color property through
            ' late binding.
            borders.Color = color
        End Sub
        Public Shared Sub Apply(borders, color)
            borders.Color = color
        End Sub
    End Class
End Namespace
