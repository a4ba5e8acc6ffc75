Namespace Global.App
    Public NotInheritable Class ItemKeyResolver
        ''' <summary>
        ''' All three methods return the same string.
        ''' </summary>
        Public Shared Function GetAddress(cell) As String
            ' For an Excel range, Address with no arguments is absolute, so cell A1 yields "$A$1".
            Return cell.Address.ToString()
        End Function
        Public Shared Function GetKey(cell) As String
            Return cell.Address.ToString()
        End Function
        Public Shared Function Resolve(cell) As String
            Return cell.Address.ToString()
        End Function
    End Class
End Namespace
