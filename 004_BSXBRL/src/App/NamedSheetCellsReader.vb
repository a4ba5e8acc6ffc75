Namespace Global.App
    Public NotInheritable Class NamedSheetCellsReader
        ''' <summary>
        ''' Late-bound read of the worksheet's Cells collection, returned untyped.
        ''' </summary>
        Public Shared Function GetCells(worksheet As Object) As Object
            Return worksheet.Cells
        End Function
    End Class
End Namespace
