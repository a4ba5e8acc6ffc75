Namespace Global.App
    Public NotInheritable Class CellLocationReader
        ''' <summary>
        ''' Returns Position as Object, without conversion.
        ''' </summary>
        Public Shared Function GetPosition(cell As Object) As Object
            Return cell.Position
        End Function
        ''' <summary>
        ''' Returns Address as Object, unlike CellAddressReader, which converts it to String.
        ''' </summary>
        Public Shared Function GetAddress(cell As Object) As Object
            Return cell.Address
        End Function
    End Class
End Namespace
