Namespace Global.App
    Public NotInheritable Class SelectionStyler
        Public Shared Sub uzs(worksheet As Object, style As Object)
            worksheet.SelectionStyle = style
        End Sub
    End Class
End Namespace
