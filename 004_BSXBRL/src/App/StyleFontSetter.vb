Namespace Global.App
    ''' <summary>
    ''' SetFont and Apply are identical: both assign the given font to the style's Font property.
    ''' </summary>
    Public NotInheritable Class StyleFontSetter
        Public Shared Sub SetFont(style As Object, font As Object)
            style.Font = font
        End Sub
        Public Shared Sub Apply(style As Object, font As Object)
            style.Font = font
        End Sub
    End Class
End Namespace
