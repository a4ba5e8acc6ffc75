Namespace Global.App
    Public NotInheritable Class ArrayJoiner
        Public Shared Function JoinValues(parts) As String
            ' Needs an Object array. Elements are joined with no separator, and null elements add
            ' nothing.
            Return String.Concat(CType(parts, Object()))
        End Function
    End Class
End Namespace
