Namespace Global.App
    Public NotInheritable Class NamedFontFactory
        Public Shared Function CreateFont(name, size) As Font
            ' Builds a font from a family name and a Single size, so ("Arial", 9) gives 9-point
            ' Arial.
            Return New Font(CStr(name), CSng(size))
        End Function
    End Class
End Namespace
