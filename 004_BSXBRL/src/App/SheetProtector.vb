Namespace Global.App
    Public NotInheritable Class SheetProtector
        ''' <summary>Locks (read-only) or frees the spreadsheet control for editing.</summary>
        Public Shared Sub SetProtection(ByVal control As DevExpress.XtraSpreadsheet.SpreadsheetControl, ByVal locked As Boolean)
            control.ReadOnly = locked
        End Sub
    End Class
End Namespace
