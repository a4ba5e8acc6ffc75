Namespace Global.App
    Public NotInheritable Class AddressedCellReader
        ''' <summary>
        ''' GetCell, GetByAddress and GetCellByAddress share one body: cells(address) through the
        ''' default indexer, late-bound. The cells argument may therefore be any collection whose
        ''' indexer accepts that key.
        ''' </summary>
        Public Shared Function GetCell(cells As Object, address As Object) As Object
            Return cells(address)
        End Function
        Public Shared Function GetByAddress(cells As Object, address As Object) As Object
            Return cells(address)
        End Function
        Public Shared Function GetCellByAddress(cells As Object, address As Object) As Object
            Return cells(address)
        End Function
    End Class
End Namespace
