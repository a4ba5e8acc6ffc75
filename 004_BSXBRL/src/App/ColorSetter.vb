Namespace Global.App
    Public NotInheritable Class ColorSetter
        Public Shared Sub Apply(style, color)
            ' Writes BackColor on the style object passed in.
            style.BackColor = color
        End Sub
    End Class
End Namespace
