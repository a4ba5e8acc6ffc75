Namespace Global.App
    Public NotInheritable Class TextNormalizer
        ''' <summary>
        ''' Normalize turns "  ab " into "AB", while NormalizeKey below only uppercases, so " ab"
        ''' becomes " AB".
        ''' </summary>
        Public Shared Function Normalize(s) As String
            Return UCase(Trim(CStr(s)))
        End Function
        Public Shared Function NormalizeKey(s) As String
            Return UCase(CStr(s))
        End Function
    End Class
End Namespace
