Namespace Global.App
    Public NotInheritable Class FontFactory2
        ''' <summary>
        ''' Builds a Font from a family name, size in points and FontStyle converted from style.
        ''' </summary>
        Public Shared Function Create(name, size, style) As Font
            Return New Font(CStr(name), CSng(size), CType(style, FontStyle))
        End Function
    End Class
End Namespace
