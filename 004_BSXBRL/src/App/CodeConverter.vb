Namespace Global.App
    Public NotInheritable Class CodeConverter
        ''' <summary>
        ''' Every method here is CInt, which rounds halves to even, e.g. 2.5 gives 2 and 3.5 gives
        ''' 4; a non-numeric string throws InvalidCastException.
        ''' </summary>
        Public Shared Function ToInteger(o) As Integer
            Return CInt(o)
        End Function
        Public Shared Function ToInt(o) As Integer
            Return CInt(o)
        End Function
        Public Shared Function ToCode(o) As Integer
            Return CInt(o)
        End Function
        Public Shared Function ToNumber(o) As Integer
            Return CInt(o)
        End Function
        ''' <summary>
        ''' GetFieldStartYear and ToYear do no date handling; they are the same CInt conversion.
        ''' </summary>
        Public Shared Function GetFieldStartYear(o) As Integer
            Return CInt(o)
        End Function
        Public Shared Function ToYear(o) As Integer
            Return CInt(o)
        End Function
        Public Shared Function Convert(o) As Integer
            Return CInt(o)
        End Function
    End Class
End Namespace
