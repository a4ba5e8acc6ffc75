Namespace Global.App
    Public NotInheritable Class CellEnumeratorFactory
        ''' <summary>
        ''' Asks the passed collection for its own enumerator via a late-bound GetEnumerator call.
        ''' </summary>
        Public Shared Function GetEnumerator(items As Object) As Object
            Return items.GetEnumerator()
        End Function
    End Class
End Namespace
