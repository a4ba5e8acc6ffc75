Namespace Global.App
    Public NotInheritable Class NodeItemReader
        ''' <summary>
        ''' GetItem and ItemAt both index list through its default property. Each returns the
        ''' element untyped.
        ''' </summary>
        Public Shared Function GetItem(list As Object, index As Object) As Object
            Return list(index)
        End Function
        Public Shared Function ItemAt(list As Object, index As Object) As Object
            Return list(index)
        End Function
    End Class
End Namespace
