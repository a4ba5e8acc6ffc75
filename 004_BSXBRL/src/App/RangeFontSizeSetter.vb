Namespace Global.App
    Public NotInheritable Class RangeFontSizeSetter
        ''' <summary>
        ''' SetSize, Invoke and Apply all take a font object, not a range, and assign Size through
        ''' late binding.
        ''' </summary>
        Public Shared Sub SetSize(font, size)
            font.Size = size
        End Sub
        Public Shared Sub Invoke(font, size)
            font.Size = size
        End Sub
        Public Shared Sub Apply(font, size)
            font.Size = size
        End Sub
    End Class
End Namespace
