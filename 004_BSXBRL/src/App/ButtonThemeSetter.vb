Namespace Global.App
    Public NotInheritable Class ButtonThemeSetter
        ''' <summary>
        ''' The ButtonTheme member is looked up on the passed object at run time.
        ''' </summary>
        Public Shared Sub Apply(button, theme)
            button.ButtonTheme = theme
        End Sub
    End Class
End Namespace
