Namespace Global.App
    Public NotInheritable Class SelectionStyler
        ''' <summary>
        ''' Assigns the style to the worksheet's SelectionStyle member at run time.
        ''' </summary>
        Public Shared Sub SetSelectionStyle(worksheet As Object, style As Object)
            worksheet.SelectionStyle = style
        End Sub
    End Class
End Namespace
