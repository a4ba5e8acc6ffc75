Namespace Global.App
    Public NotInheritable Class FontSizeSetter
        ''' <summary>
        ''' Sets the style's FontSize late-bound; size must fit that property.
        ''' </summary>
        Public Shared Sub Apply(style, size)
            style.FontSize = size
        End Sub
    End Class
End Namespace
