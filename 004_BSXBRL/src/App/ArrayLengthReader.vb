Namespace Global.App
    Public NotInheritable Class ArrayLengthReader
        ''' <summary>
        ''' All three methods read Length by late binding, so items must expose Length, as arrays
        ''' and strings do. GetCount also reads Length rather than Count.
        ''' </summary>
        Public Shared Function GetLength(items As Object) As Integer
            Return items.Length
        End Function
        Public Shared Function GetCount(items As Object) As Integer
            Return items.Length
        End Function
        Public Shared Function Length(items As Object) As Integer
            Return items.Length
        End Function
    End Class
End Namespace
