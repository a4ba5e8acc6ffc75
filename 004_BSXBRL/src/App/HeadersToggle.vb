Namespace Global.App
    Public NotInheritable Class HeadersToggle
        ''' <summary>
        ''' Column and row headings are switched together on the application's active window, so
        ''' they cannot be set separately here. The sheet only supplies Application, and the other
        ''' three methods delegate here.
        ''' </summary>
        Public Shared Sub SetValue(sheet, value)
            sheet.Application.ActiveWindow.DisplayColumnHeadings = value
            sheet.Application.ActiveWindow.DisplayRowHeadings = value
        End Sub
        Public Shared Sub Invoke(sheet, value)
            SetValue(sheet, value)
        End Sub
        Public Shared Sub SetDisplay(sheet, value)
            SetValue(sheet, value)
        End Sub
        Public Shared Sub SetVisible(sheet, value)
            SetValue(sheet, value)
        End Sub
    End Class
End Namespace
