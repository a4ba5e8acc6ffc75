Namespace Global.App
    Public NotInheritable Class SheetRangeSelector
        Public Shared Sub SelectRange(sheet, address)
            ' Hands the address to the sheet's own SelectRange, unconverted.
            sheet.SelectRange(address)
        End Sub
    End Class
End Namespace
