Namespace Global.App
    Public NotInheritable Class ListJoiner
        Public Shared Function Join(list) As String
            ' Only an ArrayList is accepted. Each element is converted with ToString and joined by
            ' a bare comma, so {1, "x"} becomes "1,x".
            Return String.Join(",", CType(list, ArrayList).ToArray())
        End Function
    End Class
End Namespace
