Namespace Global.App
    Public NotInheritable Class FocusCellReader
        ''' <summary>
        ''' Reads the worksheet's focus position and uses it to index the worksheet's own Cells.
        ''' </summary>
        Public Shared Function GetCellData(worksheet As Object) As Object
            Return worksheet.Cells(worksheet.FocusPos)
        End Function
    End Class
End Namespace
