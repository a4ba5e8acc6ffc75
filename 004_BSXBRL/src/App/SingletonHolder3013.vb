Namespace Global.App
    Public NotInheritable Class SingletonHolder3013
        Public Shared Function GetFontFamilies() As FontFamily()
            Return FontFamily.Families
        End Function
    End Class
End Namespace
