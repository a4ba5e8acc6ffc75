''' <summary>Helpers for the spreadsheet control's sheets.</summary>
Public Module SheetHelpers
    ''' <summary>Lifts the protection of the sheet so that its cells can be changed.</summary>
    Public Sub AxUnprotectAllSheet(ByVal sheet As Object)
        sheet.Protection.Enabled = False
    End Sub
End Module
