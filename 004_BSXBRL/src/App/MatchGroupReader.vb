Namespace Global.App
    Public NotInheritable Class MatchGroupReader
        Public Shared Function GetItem(groups As Object, index As Object) As Object
            ' Group 0 is the whole match, and named groups can also be read with a string index.
            Return groups(index)
        End Function
    End Class
End Namespace
