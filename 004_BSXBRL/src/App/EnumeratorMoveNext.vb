Namespace Global.App
    Public NotInheritable Class EnumeratorMoveNext
        ''' <summary>
        ''' Advances the enumerator; False means it has passed the last item.
        ''' </summary>
        Public Shared Function MoveNext(enumerator) As Boolean
            Return enumerator.MoveNext()
        End Function
    End Class
End Namespace
