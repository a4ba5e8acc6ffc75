Namespace Global.App
    Public NotInheritable Class RangeAddressReader
        ''' <summary>
        ''' The five address options go straight to Address in its own order. The result is
        ''' converted to String, so a value VB cannot convert raises InvalidCastException.
        ''' </summary>
        Public Shared Function GetAddress(range As Object, rowAbsolute As Object, columnAbsolute As Object, referenceStyle As Object, external As Object, relativeTo As Object) As String
            Return range.Address(rowAbsolute, columnAbsolute, referenceStyle, external, relativeTo)
        End Function
        ''' <summary>
        ''' Takes the same arguments in the same order as GetAddress, but calls AddressLocal on the
        ''' range instead.
        ''' </summary>
        Public Shared Function GetAddressLocal(range As Object, rowAbsolute As Object, columnAbsolute As Object, referenceStyle As Object, external As Object, relativeTo As Object) As String
            Return range.AddressLocal(rowAbsolute, columnAbsolute, referenceStyle, external, relativeTo)
        End Function
    End Class
End Namespace
