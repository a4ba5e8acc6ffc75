Namespace Global.App
    ''' <summary>
    ''' Both methods are the same CInt conversion, with its banker's rounding and its overflow on
    ''' out-of-range input.
    ''' </summary>
    Public NotInheritable Class IntValueCaster
        Public Shared Function ToInteger(o) As Integer
            Return CInt(o)
        End Function
        Public Shared Function ToInt(o) As Integer
            Return CInt(o)
        End Function
    End Class
End Namespace
