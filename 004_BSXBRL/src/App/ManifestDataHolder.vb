' The table of strings behind this holder is not part of the source; every lookup returns "".
Namespace Global.App
    Public NotInheritable Class ManifestDataHolder
        Public Shared Function GetString2(ByVal index As Integer) As String
            Return ""
        End Function
    End Class
End Namespace
