Namespace Global.App
    ''' <summary>
    ''' Creates a new SolidBrush of the given color, which the caller must dispose.
    ''' </summary>
    Public NotInheritable Class SolidBrushFactory
        Public Shared Function Create(color As Color) As SolidBrush
            Return New SolidBrush(color)
        End Function
    End Class
End Namespace
