Namespace Global.App
    Public NotInheritable Class FontFamilyProvider
        ''' <summary>
        ''' Returns every font family installed on the system, as an array.
        ''' </summary>
        Public Shared Function GetFontFamilies() As FontFamily()
            Return FontFamily.Families
        End Function
    End Class
End Namespace
