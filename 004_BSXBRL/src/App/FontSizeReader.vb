Namespace Global.App
    Public NotInheritable Class FontSizeReader
        ''' <summary>
        ''' Returns the font's size, measured in the font's own unit.
        ''' </summary>
        Public Shared Function GetSize(font As Font) As Single
            Return font.Size
        End Function
    End Class
End Namespace
