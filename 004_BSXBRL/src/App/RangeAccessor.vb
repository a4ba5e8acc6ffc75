Namespace Global.App
    Public NotInheritable Class RangeAccessor
        ''' <summary>
        ''' The parameters have no types, so this is a late-bound Range(cell1, cell2) call. It
        ''' returns whatever the sheet gives back.
        ''' </summary>
        Public Shared Function GetRange(sheet, cell1, cell2)
            Return sheet.Range(cell1, cell2)
        End Function
    End Class
End Namespace
