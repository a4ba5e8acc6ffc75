Namespace Global.App
    Public NotInheritable Class FreezePaneToggle
        Public Shared Sub SetValue(sheet, value)
            ' Acts on the application's active window, not on the sheet passed in; the sheet only
            ' supplies Application. SetFrozen and Invoke both route here.
            sheet.Application.ActiveWindow.FreezePanes = value
        End Sub
        Public Shared Sub SetFrozen(sheet, value)
            SetValue(sheet, value)
        End Sub
        Public Shared Sub Invoke(sheet, value)
            SetValue(sheet, value)
        End Sub
    End Class
End Namespace
