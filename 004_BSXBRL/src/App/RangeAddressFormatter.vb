Namespace Global.App
    Public NotInheritable Class RangeAddressFormatter
        ''' <summary>
        ''' The late-bound ToAddress result is converted to String at run time by VB rules.
        ''' </summary>
        Public Shared Function ToAddress(range As Object) As String
            Return range.ToAddress()
        End Function
    End Class
End Namespace
