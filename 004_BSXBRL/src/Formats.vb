''' <summary>GetFormat: text made fit for a filter literal, or a form given its look again.</summary>
Public Module Formats
    ''' <summary>The text with each single quote doubled, for a quoted filter literal.</summary>
    Public Function GetFormat(ByVal text As String) As String
        Return Replace(text, "'", "''")
    End Function
    ''' <summary>Puts the theme back on a form after a dialog it opened has closed.</summary>
    Public Sub GetFormat(ByVal frm As Form)
        App.AppSettings.CurrentTheme.ApplyThemeToForm(frm, App.AppSettings.MaxRetries)
    End Sub
End Module
