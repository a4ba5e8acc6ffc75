Namespace Global.App
    Public NotInheritable Class SheetProtectionToggler
        Public Shared Sub SetSheetFlag(sheet, value)
            ' Sets Protection.Enabled directly, as SheetProtectionSetter.SetState does.
            sheet.Protection.Enabled = value
        End Sub
    End Class
End Namespace
