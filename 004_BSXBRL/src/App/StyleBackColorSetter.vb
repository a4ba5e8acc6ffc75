Namespace Global.App
    ''' <summary>
    ''' Assigns the color to the style's BackColor through late binding.
    ''' </summary>
    Public NotInheritable Class StyleBackColorSetter
        Public Shared Sub SetBackColor(style As Object, color As Object)
            style.BackColor = color
        End Sub
    End Class
End Namespace
