Namespace Global.App
    ''' <summary>
    ''' Apply and SetPattern both set only the fill pattern. Only SetColor changes the color.
    ''' </summary>
    Public NotInheritable Class InteriorStyleSetter
        Public Shared Sub SetColor(interior As Object, color As Object)
            interior.Color = color
        End Sub
        Public Shared Sub Apply(interior As Object, pattern As Object)
            ' Despite its name, Apply sets Pattern exactly as SetPattern does.
            interior.Pattern = pattern
        End Sub
        Public Shared Sub SetPattern(interior As Object, pattern As Object)
            interior.Pattern = pattern
        End Sub
    End Class
End Namespace
