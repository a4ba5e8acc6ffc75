Namespace Global.App
    Public NotInheritable Class FontColorReader
        ''' <summary>
        ''' Returns the font object's Color late-bound, as Object, without converting it.
        ''' </summary>
        Public Shared Function GetColor(font As Object) As Object
            Return font.Color
        End Function
    End Class
End Namespace
