Namespace Global.App
    Public NotInheritable Class FontFamilyNameReader
        ''' <summary>
        ''' Returns the name of the font family, such as its display name.
        ''' </summary>
        Public Shared Function GetName(family As FontFamily) As String
            Return family.Name
        End Function
    End Class
End Namespace
