Namespace Global.App
    Public NotInheritable Class IntConverter
        ''' <summary>
        ''' CInt rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4. Values outside the
        ''' Integer range throw OverflowException.
        ''' </summary>
        Public Shared Function ToInteger(o) As Integer
            Return CInt(o)
        End Function
    End Class
End Namespace
