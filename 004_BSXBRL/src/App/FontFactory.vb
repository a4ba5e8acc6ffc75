Namespace Global.App
    Public NotInheritable Class FontFactory
        ''' <summary>
        ''' Converts each argument before building the Font; charSet must fit in a Byte (0 to 255),
        ''' or CByte throws. Create simply calls CreateFont, so both share these rules.
        ''' </summary>
        Public Shared Function CreateFont(name, size, style, unit, charSet) As Font
            Return New Font(CStr(name), CSng(size), CType(style, FontStyle), CType(unit, GraphicsUnit), CByte(charSet))
        End Function
        Public Shared Function Create(name, size, style, unit, charSet) As Font
            Return CreateFont(name, size, style, unit, charSet)
        End Function
    End Class
End Namespace
