' The table of numbers behind this holder is not part of the source; every lookup returns 0.
Namespace Global.App
    Public NotInheritable Class ManifestKeyHolder
        Public Shared Function GetInt(ByVal index As Integer) As Integer
            Return 0
        End Function
        Public Shared Function GetConstant(ByVal index As Integer) As Double
            Return 0
        End Function
        Public Shared Function DecodeFloat(ByVal index As Integer) As Single
            Return 0
        End Function
    End Class
End Namespace
