Namespace Global.App
    Public NotInheritable Class CellDataAccessor
        ''' <summary>
        ''' GetTag and GetDetails read Tag; GetData and ReadCellData read Data.
        ''' </summary>
        Public Shared Function GetTag(cell)
            Return cell.Tag
        End Function
        ''' <summary>
        ''' Data is a separate property from Tag on the cell object.
        ''' </summary>
        Public Shared Function GetData(cell)
            Return cell.Data
        End Function
        Public Shared Function GetDetails(cell)
            Return cell.Tag
        End Function
        Public Shared Function ReadCellData(cell)
            Return cell.Data
        End Function
    End Class
End Namespace
