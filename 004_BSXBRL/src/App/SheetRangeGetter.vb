Namespace Global.App
    Public NotInheritable Class SheetRangeGetter
        Public Shared Function GetRange(sheet As Object, cell1 As Object, cell2 As Object) As Object
            ' Returns the range from cell1 to cell2, as the sheet's Range member builds it.
            Return sheet.Range(cell1, cell2)
        End Function
    End Class
End Namespace
