Namespace Global.App
    Public NotInheritable Class CellAddressReader
        ''' <summary>
        ''' The Address result is converted to String on return, so it must be convertible.
        ''' </summary>
        Public Shared Function GetAddress(cell As Object) As String
            Return cell.Address
        End Function
    End Class
End Namespace
