Namespace Global.App
    ''' <summary>
    ''' All five methods index ranges by address through its default member and return the result
    ''' unchanged, so they are interchangeable. Which address forms are accepted, and what happens
    ''' on an unknown address, depend entirely on the collection object passed in, because nothing
    ''' here checks the key.
    ''' </summary>
    Public NotInheritable Class AddressRangeResolver
        Public Shared Function GetRange(ranges As Object, address As Object) As Object
            Return ranges(address)
        End Function
        Public Shared Function GetRangeByAddress(ranges As Object, address As Object) As Object
            Return ranges(address)
        End Function
        Public Shared Function GetItem(ranges As Object, address As Object) As Object
            Return ranges(address)
        End Function
        Public Shared Function Locate(ranges As Object, address As Object) As Object
            Return ranges(address)
        End Function
        Public Shared Function Lookup(ranges As Object, address As Object) As Object
            Return ranges(address)
        End Function
    End Class
End Namespace
