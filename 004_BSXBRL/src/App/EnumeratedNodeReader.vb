Namespace Global.App
    Public NotInheritable Class EnumeratedNodeReader
        ''' <summary>
        ''' GetCurrent and Current both read Current late-bound; call them only after MoveNext
        ''' returned True.
        ''' </summary>
        Public Shared Function GetCurrent(enumerator As Object) As Object
            Return enumerator.Current
        End Function
        Public Shared Function Current(enumerator As Object) As Object
            Return enumerator.Current
        End Function
    End Class
End Namespace
