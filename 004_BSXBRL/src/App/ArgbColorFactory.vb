Namespace Global.App
    Public NotInheritable Class ArgbColorFactory
        ''' <summary>
        ''' GetColour, GetColor and ToColor all read A, R, G and B from solidColor by late binding
        ''' and rebuild a System.Drawing Color. Each component must fit in 0 to 255, or FromArgb
        ''' throws ArgumentException.
        ''' </summary>
        Public Shared Function GetColour(solidColor As Object) As Color
            Return Color.FromArgb(solidColor.A, solidColor.R, solidColor.G, solidColor.B)
        End Function
        Public Shared Function GetColor(solidColor As Object) As Color
            Return Color.FromArgb(solidColor.A, solidColor.R, solidColor.G, solidColor.B)
        End Function
        Public Shared Function ToColor(solidColor As Object) As Color
            Return Color.FromArgb(solidColor.A, solidColor.R, solidColor.G, solidColor.B)
        End Function
    End Class
End Namespace
