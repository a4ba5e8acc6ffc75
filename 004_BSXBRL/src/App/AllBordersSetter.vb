Namespace Global.App
    Public NotInheritable Class AllBordersSetter
        Public Shared Sub SetAllBorders(border As Object, style As Object)
            ' Assigns one style to the border object's All property through late binding.
            border.All = style
        End Sub
    End Class
End Namespace
